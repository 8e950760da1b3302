/*
 * A path-entry control built on ctrBrowsePath that exposes the inner text box's content as its own
 * Text and republishes each text change as a FileTextChanged event carrying the current text. The
 * constructor wires the text box handler, which then reads the text back through the Text
 * override.
 */
using AlleVia.SMAP.Controls;
using System;
using System.Windows.Forms;
using System.ComponentModel;
using C1.Win.C1Command;
using MySql.Data.MySqlClient;

namespace AlleVia.SMAP.DBAdmin
{
    public class ctrBrowseMag : AlleVia.SMAP.Controls.ctrBrowsePath
    {
        
		#region BrowseControl

		public delegate void FileTextChangedEventHandler(string s);

		public event FileTextChangedEventHandler FileTextChanged;

		private System.ComponentModel.IContainer components;

        #endregion

        #region Public Methods

        public ctrBrowseMag()
        {
            InitializeComponent();

            // The handler is hooked only outside design mode, so the designer surface never raises
            // FileTextChanged.
            if (!DesignMode)
            {
                txtPath.TextChanged += TextBRSChanged;
            }
        }

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#endregion

		#region Component Designer generated code

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough]
		private void InitializeComponent()
		{
			this.SuspendLayout();
			// 
			// txtPath
			// 
			this.txtPath.Size = new System.Drawing.Size(339, 21);
			// 
			// btnBrowse
			// 
			this.btnBrowse.Location = new System.Drawing.Point(339, 0);
			// 
			// ctrBrowseMag
			// 
			this.Name = "ctrBrowseMag";
			this.Size = new System.Drawing.Size(364, 21);
			this.ResumeLayout(false);
			this.PerformLayout();

		}

        #endregion

        #region Additinal Public Properties

		public override string Text
		{
			get { return txtPath.Text; }
			set { txtPath.Text = value; }
		}

		#endregion

		#region Additinal Private Subroutines

		private void TextBRSChanged(object s, System.EventArgs e)
		{
			// With no subscribers the null-conditional call does nothing.
			FileTextChanged?.Invoke(Text);
		}

		#endregion
	}
}
