using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using AlleVia.Common;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base.DB;

namespace AlleVia.SMAP.Controls
{
	/// <summary>Languages a catalogue supports.</summary>
	public class ArrSupportedLanguages : List<Language> { }

	/// <summary>
	/// Chooses the catalogue on the database server: lists the catalogues there, creates a new one from
	/// the schema, and on Apply makes the chosen one the catalogue in use (Administrative.DBInfo).
	/// </summary>
	public class DbSelect : UserControl
	{
		readonly TextBox txtServer = new TextBox { ReadOnly = true, TabStop = false };
		readonly ListBox lstDB = new ListBox { IntegralHeight = false, DrawMode = DrawMode.OwnerDrawFixed };
		readonly TextBox txtNew = new TextBox();
		readonly Button btnCreate = new Button();
		readonly ComboBox cmbLang = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
		string server, dbName;
		DBType typ;

		public DbSelect()
		{
			var lrs = Singleton<LRS>.Instance;
			btnCreate.Text = lrs["AlleVia.SMAP.Controls", "DbSelect.btnCreate", "Create"];
			Label L(string key, string def) => new Label { Text = lrs["AlleVia.SMAP.Controls", key, def], AutoSize = true };
			var t = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 3, RowCount = 4 };
			t.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
			t.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
			t.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
			t.RowStyles.Add(new RowStyle(SizeType.AutoSize));
			t.RowStyles.Add(new RowStyle(SizeType.Percent, 100));
			t.RowStyles.Add(new RowStyle(SizeType.AutoSize));
			t.RowStyles.Add(new RowStyle(SizeType.AutoSize));
			foreach (Control c in new Control[] { txtServer, lstDB, txtNew, cmbLang }) c.Dock = DockStyle.Fill;
			t.Controls.Add(L("DbSelect.lblServer", "Server:"), 0, 0);
			t.Controls.Add(txtServer, 1, 0);
			t.SetColumnSpan(txtServer, 2);
			t.Controls.Add(L("DbSelect.lblDB", "Catalogues:"), 0, 1);
			t.Controls.Add(lstDB, 1, 1);
			t.SetColumnSpan(lstDB, 2);
			t.Controls.Add(L("DbSelect.lblNew", "New catalogue:"), 0, 2);
			t.Controls.Add(txtNew, 1, 2);
			t.Controls.Add(btnCreate, 2, 2);
			t.Controls.Add(L("DbSelect.lblLanguage", "Default language:"), 0, 3);
			t.Controls.Add(cmbLang, 1, 3);
			t.SetColumnSpan(cmbLang, 2);
			Controls.Add(t);
			// drawn by hand with room below the text: the plain list cuts off underscores under Mono
			lstDB.ItemHeight = lstDB.Font.Height + 4;
			lstDB.DrawItem += (s, e) =>
			{
				e.DrawBackground();
				if (e.Index >= 0) TextRenderer.DrawText(e.Graphics, (string)lstDB.Items[e.Index], e.Font, e.Bounds, e.ForeColor, TextFormatFlags.VerticalCenter);
			};
			btnCreate.Click += (s, e) => Create();
			txtNew.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) { e.SuppressKeyPress = true; Create(); } };
		}

		public bool CheckUILanguage_Present { get; set; }
		/// <summary>True after Apply switched to another catalogue.</summary>
		public bool DBChanged { get; private set; }
		/// <summary>The catalogue chosen in the list, or null.</summary>
		public string SelectedDBName => lstDB.SelectedItem as string;

		public void SetUp(string server, DBType typ, string dbName, I_PropArray stdProps, bool isLocal)
		{
			this.server = server; this.typ = typ; this.dbName = dbName;
			txtServer.Text = server;
			lstDB.Items.Clear();
			try
			{
				foreach (DataRow r in BaseDB.Select("SELECT TABLE_SCHEMA FROM information_schema.TABLES WHERE TABLE_NAME IN ('dbinfo','categories') " +
					"GROUP BY TABLE_SCHEMA HAVING COUNT(*)=2 ORDER BY TABLE_SCHEMA").Rows)
					lstDB.Items.Add(Convert.ToString(r[0]));
			}
			catch (Exception ex)
			{
				MsgBox.Create().Show(ex.Message, MessageBoxIcon.Exclamation, Branding.AppName);
			}
			lstDB.SelectedItem = lstDB.Items.Cast<string>().FirstOrDefault(n => string.Equals(n, dbName, StringComparison.OrdinalIgnoreCase));
		}

		/// <summary>Oracle has no server here: the catalogues of the configured server are offered.</summary>
		public void SetUpORA(string server, int port, string sid, string dbName, string tableSpace, DBType typ, I_PropArray stdProps)
		{
			SetUp(server, typ, dbName, stdProps, false);
		}

		public void SetLanguages(ArrSupportedLanguages languages, Language defaultLanguage)
		{
			cmbLang.Items.Clear();
			foreach (var l in languages) cmbLang.Items.Add(l);
			cmbLang.SelectedItem = defaultLanguage;
		}

		void Create()
		{
			string name = txtNew.Text.Trim();
			if (name.Length == 0) return;
			if (lstDB.Items.Cast<string>().Any(n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase)))
			{
				MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.Controls", "DbSelect.Exists", "A catalogue of this name already exists."], MessageBoxIcon.Exclamation, Branding.AppName);
				return;
			}
			try
			{
				Cursor = Cursors.WaitCursor;
				BaseDB.CreateCatalogue(name);
				lstDB.SelectedIndex = lstDB.Items.Add(name);
				txtNew.Clear();
			}
			catch (Exception ex)
			{
				MsgBox.Create().Show(ex.Message, MessageBoxIcon.Exclamation, Branding.AppName);
			}
			finally { Cursor = Cursors.Default; }
		}

		/// <summary>Makes the chosen catalogue the one in use; false when none is chosen.</summary>
		public bool Apply()
		{
			string db = SelectedDBName;
			if (db == null) return false;
			if (!string.Equals(db, dbName, StringComparison.OrdinalIgnoreCase) || server != Administrative.DBInfo.Server)
			{
				Administrative.DBInfo.SetNewDBInfo(server, db, typ, Administrative.DBInfo.User, Administrative.DBInfo.Pwd);
				dbName = db;
				DBChanged = true;
			}
			return true;
		}
	}

	/// <summary>The catalogue manager dialog.</summary>
	public class frmDB : Form
	{
		public DbSelect DbSelect1 = new DbSelect { Dock = DockStyle.Fill };
		/// <summary>Also store the chosen catalogue in the settings.</summary>
		public CheckBox chbWriteSAC = new CheckBox { AutoSize = true, Checked = true };

		public frmDB()
		{
			var lrs = Singleton<LRS>.Instance;
			Text = lrs["AlleVia.SMAP.Controls", "frmDB.Text", "Database manager"];
			chbWriteSAC.Text = lrs["AlleVia.SMAP.Controls", "frmDB.chbWriteSAC", "Use this catalogue at the next start"];
			StartPosition = FormStartPosition.CenterParent;
			MinimizeBox = ShowInTaskbar = false;
			ClientSize = new Size(420, 360);
			var ok = new Button { Text = lrs["AlleVia.SMAP.Controls", "btnOK", "OK"] };
			var cancel = new Button { Text = lrs["AlleVia.SMAP.Controls", "btnCancel", "Cancel"], DialogResult = DialogResult.Cancel };
			var bottom = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true, Padding = new Padding(4) };
			bottom.Controls.AddRange(new Control[] { cancel, ok, chbWriteSAC });
			Controls.Add(DbSelect1);
			Controls.Add(bottom);
			AcceptButton = ok;
			CancelButton = cancel;
			ok.Click += (s, e) => { if (DbSelect1.Apply()) DialogResult = DialogResult.OK; };
		}
	}
}
