/*
 * Lists the other databases on the same server that have a documents table and, on OK, registers
 * that database's type-0 documents into the current catalogue again. Migrate reads their distinct
 * file paths and passes the files' parent folders to SavePaths2DB. It then registers the files
 * through a progress form while the group-import flag is set, and finally rebuilds the document
 * property values. The list is filled once, when the dialog is built.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.DB;
using AlleVia.SMAP.Utilities.Importing;

namespace AlleVia.SMAP.DBAdmin
{
	/// <summary>
	/// Migrates an older catalogue on the same server into the current one: the standard parts listed
	/// in the older catalogue are registered again from their files (with their folders), as "Add parts" does.
	/// </summary>
	public class ImportOlderDB : Form
	{
		readonly ComboBox cmbDB = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Dock = DockStyle.Top };
		readonly Button btnOK = new Button { DialogResult = DialogResult.OK, Dock = DockStyle.Right };
		readonly Button btnCancel = new Button { DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };

		public ImportOlderDB()
		{
			Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaMigrateDB", "#Migrate database"];
			btnOK.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "btnOK", "OK"];
			btnCancel.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "btnCancel", "Cancel"];
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new System.Drawing.Size(360, 60);
			var buttons = new Panel { Dock = DockStyle.Bottom, Height = 26 };
			buttons.Controls.AddRange(new Control[] { btnOK, btnCancel });
			Controls.Add(buttons);
			Controls.Add(cmbDB);
			AcceptButton = btnOK;
			CancelButton = btnCancel;
			// the other catalogues on the server: databases with a documents table
			foreach (DataRow r in BaseDB.Select("SELECT DISTINCT TABLE_SCHEMA FROM information_schema.TABLES WHERE TABLE_NAME='documents' AND TABLE_SCHEMA<>@p0 ORDER BY 1",
				Administrative.DBInfo.DBName).Rows)
				cmbDB.Items.Add(r[0]);
			// With no other catalogue nothing is selected and OK stays disabled, so Migrate is
			// never reached with a null name.
			if (cmbDB.Items.Count > 0) cmbDB.SelectedIndex = 0;
			btnOK.Enabled = cmbDB.Items.Count > 0;
			// Migrate runs inside the click handler. The dialog closes only after it returns,
			// because the button's DialogResult ends the modal loop.
			btnOK.Click += (s, e) => Migrate((string)cmbDB.SelectedItem);
		}

		void Migrate(string dbName)
		{
			var files = new CountableStringCollection();
			// A database name cannot be a SQL parameter, so it is quoted with backticks and any
			// backtick inside it is doubled. Distinct ignores case and keeps the first spelling in
			// id_doc order.
			files.AddRange(BaseDB.Select("SELECT filepath FROM `" + dbName.Replace("`", "``") + "`.documents WHERE type=0 ORDER BY id_doc")
				.Rows.Cast<DataRow>().Select(r => (string)r[0]).Distinct(StringComparer.OrdinalIgnoreCase));
			// When there are no files to register, the folder list, the group-import flag and the
			// property values are not touched.
			if (files.Count == 0) return;
			new Import(false).SavePaths2DB(new CountableWrapStringDict(files.Select(FileServer.GetParentFolderName).ToArray()), true);
			Cursor = Cursors.WaitCursor;
			Administrative.setGroupImport(true);
			using (var prg = new frmProgress(Text))
				prg.Register_STD(files, true, false, INI.bLog, false, false);
			Administrative.setGroupImport(false);
			// The property values are deleted first and then inserted, so they are rebuilt after
			// the registration.
			Administrative.deleteDataInDocPropVals();
			Administrative.insertDataIntoDocPropVals();
			Cursor = Cursors.Default;
		}
	}
}
