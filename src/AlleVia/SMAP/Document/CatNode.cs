using System;
using System.Windows.Forms;

namespace AlleVia.SMAP.Document
{
	/// <summary>
	/// A node of the category tree. Ids are the catalogue categories it stands for (several when the
	/// versions of a branch are merged into one node); ID is the node's own category (0 for an inner node).
	/// </summary>
	public class CatNode : TreeNode
	{
		public CatNode() { }
		public CatNode(string text) : base(text) { }

		int[] ids;
		public int ID { get; set; }
		public int[] Ids { get => ids ?? (ID > 0 ? new[] { ID } : new int[0]); set => ids = value; }
		/// <summary>Documents in the node's categories (with those of the nodes below).</summary>
		public int DocCount { get; set; }
		public string Specification { get; set; }
		/// <summary>Part version of the node's category; 0 when it has none.</summary>
		public int nPartVersion { get; set; }
		/// <summary>True for a node that shows one version of a branch.</summary>
		public bool IsVersionNode { get; set; }

		/// <summary>End categories (leaves) at and below this node.</summary>
		public int getEndNodesCount()
		{
			if (Nodes.Count == 0) return 1;
			int n = 0;
			foreach (CatNode c in Nodes) n += c.getEndNodesCount();
			return n;
		}
	}

	/// <summary>
	/// Functions offered for the selected documents. The lower bits are the single functions; the
	/// named groups are what a document state takes away (e.g. a missing file removes NotStaged).
	/// </summary>
	[Flags]
	public enum DocFuncOptions
	{
		None = 0,
		Edit = 1,
		Open = 2,
		Generate = 4,
		Update = 8,
		Delete = 16,
		Remove = 32,
		ExtendDocs = 64,
		Priority = 128,
		AddProperty = 256,
		/// <summary>Functions never offered in this program.</summary>
		never = 512,
		/// <summary>Property editing.</summary>
		Props = Edit | ExtendDocs | AddProperty,
		/// <summary>Work on the part file in the CAD system.</summary>
		tools = Open | Generate | ExtendDocs,
		/// <summary>Not for documents in common mode.</summary>
		NoCommon = Delete | Priority,
		/// <summary>Not for newly published documents.</summary>
		NewDoc = Generate | Update,
		/// <summary>Needs the part file on disk.</summary>
		NotStaged = Open | Generate | Edit | Delete | ExtendDocs,
		/// <summary>Checking the file against the catalogue.</summary>
		Check = Update,
		All = 1023,
	}
}
