using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using AlleVia.SMAP.Base.Cad;

namespace AlleVia.SMAP.Controls
{
	/// <summary>Small icons of the document types, by file extension (the DOC_type column).</summary>
	public class ctrIconStorage : Component
	{
		static readonly Dictionary<CAD_Doc_Type, Image> icons = new Dictionary<CAD_Doc_Type, Image>();

		/// <summary>A 16x16 sheet: blue for a part, orange for an assembly, grey for other files.</summary>
		public Image GetDocTypeIcon(string docType)
		{
			var t = CadServer.CADMan.GetDocumentType("x." + (docType ?? "").TrimStart('.'));
			lock (icons)
			{
				if (icons.TryGetValue(t, out var img)) return img;
				Color c = t == CAD_Doc_Type.CAD_PART ? Color.SteelBlue : t == CAD_Doc_Type.CAD_DESIGN ? Color.DarkOrange : Color.Gray;
				var bmp = new Bitmap(16, 16);
				using (var g = Graphics.FromImage(bmp))
				using (var b = new SolidBrush(c))
				{
					g.FillRectangle(b, 3, 1, 10, 14);
					g.DrawRectangle(Pens.DimGray, 3, 1, 10, 14);
					for (int y = 5; y <= 11; y += 3) g.DrawLine(Pens.White, 5, y, 11, y);
				}
				return icons[t] = bmp;
			}
		}
	}
}
