/*
 * Hosts a WinForms admin page with a category tree on the left, a grid of standard documents bound
 * to a report over a shared document collection, and two preview boxes below the grid. Bind runs
 * InitForm, which picks the grid's name column, loads categories, marks the page as loaded and
 * selects the first tree node. Selecting an end category rebuilds the report's property filter and
 * the collection's category filter, which refills the grid. The property mode is persisted in
 * INI.StdMode and decides whether property storage is attached to the report. The page also
 * searches documents across categories, and deletes, upgrades, generates, reprioritises and
 * extends categories and documents, raising events so the host can update counts, timing and
 * selection.
 */
using System;
using System.Data;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.Collections.Generic;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Document;
using AlleVia.Common;
using AlleVia.Common.Streams;
using System.Linq;
using AlleVia.SMAP.Controls;
using System.Runtime.InteropServices.ComTypes;
using AlleVia.SMAP.Utilities.UpgradeCommandN;
using DevComponents.DotNetBar;

namespace AlleVia.SMAP.DBAdmin
{
	public class STD : ControlC, I_AdminPage
	{
		#region Development
		/// <summary>
		/// Becomes true only after InitForm has loaded categories without throwing. ShowFullPath,
		/// resolveState, end-category selection and OnVisibleChanged do nothing beyond storing
		/// state until then.
		/// </summary>
		private bool _loadOK = false;
		/// <summary>
		/// Collection the grid shows through DocGroupReport1; loadcats rebuilds its filter and
		/// Dispose releases it.
		/// </summary>
		internal AlleVia.SMAP.Document.MultiDocArray StdDocs;

		internal AbsolutePanelC pnlPreviews;
		internal GroupBoxC grpPreview1;
		internal Common.UserInterfaces.Controls.GroupBoxC grpPreview;
		internal Common.UserInterfaces.Controls.SplitterC Splitter2;
		private readonly bool __Design;

		public STD()
		{
			InitializeComponent();
			// The two column sets differ only in their second attribute, part name or file path;
			// InitForm and ShowFullPath swap between them.
			DocAttPN = new[] { DOCATTRIB.id_doc, DOCATTRIB.DOC_partname };
			DocAttFP = new[] { DOCATTRIB.id_doc, DOCATTRIB.DOC_filepath };
			StdDocs = new MultiDocArray();
			DocGroupReport1.DataSource = StdDocs;
			flexSTD.setUpDocs(StdDocs, null);
			previewTab = new PreviewTab();
			tvwCat.CatNodeSelected += tvwCats_CatNodeSelected;
			tvwCat.EndCategorySelected += tvwCats_EndCategorySelected;
			flexSTD.AllCountChanged += flexSTD_AllCountChanged;
			flexSTD.ListCountChanged += flexSTD_ListCountChanged;
			flexSTD.DocumentSelected += flexSTD_DocumentSelected;
			flexSTD.AfterRowColChange += flexSTD_RowColChange;
			Load += STD_Load;
			pnlPreviews.SizeChanged += pnlPreviews_SizeChanged;
			pnlPreviews.Resize += pnlPreviews_Resize;
		}

		#region " Component Designer generated code "

		protected override void Dispose(bool disposing)
		{
			// Runs on every Dispose call, whether disposing is true or false.
			StdDocs.Dispose();
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private System.ComponentModel.IContainer components;

		internal Common.UserInterfaces.Controls.GroupBoxC grpCat;
		internal Common.UserInterfaces.Controls.GroupBoxC grpSTD;
		internal event ReloadCountsRequiredEventHandler ReloadCountsRequired;

		internal event CountTextChangedEventHandler CountTextChanged;

		internal event TimeTextChangedEventHandler TimeTextChanged;

		internal event CategorySelectedEventHandler CatSelected;

		internal event DocumentSelectedEventHandler DocumentSelected;
		/// <summary>
		/// Forwards the interface event to the internal one, so handlers added through I_AdminPage
		/// receive the same invocations as internal subscribers.
		/// </summary>
		event DocumentSelectedEventHandler I_AdminPage.DocumentSelected
		{
			add
			{
				DocumentSelected += value;
			}

			remove
			{
				DocumentSelected -= value;
			}
		}

		internal event TotalCategoriesChangedEventHandler TotalCategoriesChanged;

		[System.ComponentModel.Browsable(false)]
		public base_DocsCtr Grid
		{
			get
			{
				return flexSTD;
			}
		}

		internal AlleVia.SMAP.Controls.CatViewer tvwCat;
		internal StdListView flexSTD;
		internal AbsolutePanelC pnlCatInfo;
		internal Common.UserInterfaces.Controls.SplitterC Splitter1;
		internal AbsolutePanelC pnlListSet;
		internal AlleVia.SMAP.Document.CatDict CatDict1;
		internal AlleVia.SMAP.Document.CatDictReport CatDictReport1;
		internal AlleVia.SMAP.Document.DocGroupReport DocGroupReport1;
		internal AlleVia.SMAP.Document.PropertyStorage PropertyStorage1;
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.grpCat = new Common.UserInterfaces.Controls.GroupBoxC();
			this.tvwCat = new AlleVia.SMAP.Controls.CatViewer();
			this.CatDictReport1 = new AlleVia.SMAP.Document.CatDictReport(this.components);
			this.CatDict1 = new AlleVia.SMAP.Document.CatDict();
			this.grpSTD = new Common.UserInterfaces.Controls.GroupBoxC();
			this.DocGroupReport1 = new AlleVia.SMAP.Document.DocGroupReport(this.components);
			this.pnlCatInfo = new Common.UserInterfaces.Controls.AbsolutePanelC();
			this.Splitter1 = new Common.UserInterfaces.Controls.SplitterC();
			this.pnlListSet = new Common.UserInterfaces.Controls.AbsolutePanelC();
			this.Splitter2 = new Common.UserInterfaces.Controls.SplitterC();
			this.pnlPreviews = new Common.UserInterfaces.Controls.AbsolutePanelC();
			this.grpPreview1 = new AlleVia.Common.UserInterfaces.Controls.GroupBoxC();
			this.grpPreview = new Common.UserInterfaces.Controls.GroupBoxC();
			this.PropertyStorage1 = new AlleVia.SMAP.Document.PropertyStorage();
			this.flexSTD = new AlleVia.SMAP.DBAdmin.StdListView();
			((System.ComponentModel.ISupportInitialize)(this.langRes1)).BeginInit();
			this.grpCat.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.CatDictReport1)).BeginInit();
			this.grpSTD.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.DocGroupReport1)).BeginInit();
			this.pnlCatInfo.SuspendLayout();
			this.pnlListSet.SuspendLayout();
			this.pnlPreviews.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.PropertyStorage1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.flexSTD)).BeginInit();
			this.SuspendLayout();
			// 
			// langRes1
			// 
			this.langRes1.CallInEndInit = true;
			this.langRes1.ControlClass = "STD";
			// 
			// grpCat
			// 
			this.grpCat.BackColor = System.Drawing.Color.Transparent;
			this.grpCat.Controls.Add(this.tvwCat);
			this.grpCat.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grpCat.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.grpCat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.grpCat.ForeColor = System.Drawing.Color.Black;
			this.grpCat.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.grpCat.Location = new System.Drawing.Point(0, 0);
			this.langRes1.SetLRSable(this.grpCat, Common.LRSOption.Text);
			this.grpCat.Margin = new System.Windows.Forms.Padding(4);
			this.grpCat.Name = "grpCat";
			this.grpCat.Padding = new System.Windows.Forms.Padding(4, 4, 4, 4);
			this.grpCat.Size = new System.Drawing.Size(273, 698);
			this.grpCat.TabIndex = 0;
			this.grpCat.TabStop = false;
			this.grpCat.Text = "Categories";
			// 
			// tvwCat
			// 
			this.tvwCat.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
			| System.Windows.Forms.AnchorStyles.Left)
			| System.Windows.Forms.AnchorStyles.Right));
			this.tvwCat.Datasource_NEW = this.CatDictReport1;
			this.tvwCat.HideSelection = false;
			this.tvwCat.Location = new System.Drawing.Point(10, 17);
			this.langRes1.SetLRSable(this.tvwCat, Common.LRSOption.Text);
			this.tvwCat.Margin = new System.Windows.Forms.Padding(4);
			this.tvwCat.Name = "tvwCat";
			this.tvwCat.SaveFileName = "adminCats.user";
			this.tvwCat.Size = new System.Drawing.Size(258, 677);
			this.tvwCat.TabIndex = 0;
			// 
			// CatDictReport1
			// 
			this.CatDictReport1.DataSource = this.CatDict1;
			this.langRes1.SetLRSable(this.CatDictReport1, Common.LRSOption.Text);
			// 
			// CatDict1
			// 
			this.CatDict1.LoadDocCounts = true;
			this.langRes1.SetLRSable(this.CatDict1, Common.LRSOption.Text);
			// 
			// grpSTD
			// 
			this.grpSTD.BackColor = System.Drawing.Color.Transparent;
			this.grpSTD.Controls.Add(this.flexSTD);
			this.grpSTD.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grpSTD.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.grpSTD.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.grpSTD.ForeColor = System.Drawing.Color.Black;
			this.grpSTD.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.grpSTD.Location = new System.Drawing.Point(5, 0);
			this.langRes1.SetLRSable(this.grpSTD, Common.LRSOption.Text);
			this.grpSTD.Margin = new System.Windows.Forms.Padding(4);
			this.grpSTD.Name = "grpSTD";
			this.grpSTD.Padding = new System.Windows.Forms.Padding(4, 4, 4, 10);
			this.grpSTD.Size = new System.Drawing.Size(768, 464);
			this.grpSTD.TabIndex = 1;
			this.grpSTD.TabStop = false;
			// 
			// DocGroupReport1
			// 
			this.DocGroupReport1.DisplayUnits = true;
			this.langRes1.SetLRSable(this.DocGroupReport1, Common.LRSOption.Text);
			// 
			// pnlCatInfo
			// 
			this.pnlCatInfo.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.pnlCatInfo.Controls.Add(this.grpCat);
			this.pnlCatInfo.DisabledBackColor = System.Drawing.Color.Empty;
			this.pnlCatInfo.Dock = System.Windows.Forms.DockStyle.Left;
			this.pnlCatInfo.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.pnlCatInfo.Location = new System.Drawing.Point(0, 0);
			this.langRes1.SetLRSable(this.pnlCatInfo, Common.LRSOption.Text);
			this.pnlCatInfo.Margin = new System.Windows.Forms.Padding(4);
			this.pnlCatInfo.Name = "pnlCatInfo";
			this.pnlCatInfo.Padding = new System.Windows.Forms.Padding(0, 0, 2, 0);
			this.pnlCatInfo.Size = new System.Drawing.Size(275, 698);
			this.pnlCatInfo.TabIndex = 4;
			// 
			// Splitter1
			// 
			this.Splitter1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			this.Splitter1.BackColor2 = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
			this.Splitter1.ExpandableControl = this.pnlCatInfo;
			this.Splitter1.ExpandActionClick = false;
			this.Splitter1.ExpandActionDoubleClick = true;
			this.Splitter1.ExpandFillColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter1.ExpandLineColor = System.Drawing.Color.Black;
			this.Splitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
			this.Splitter1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.Splitter1.ForeColor = System.Drawing.Color.Black;
			this.Splitter1.GripDarkColor = System.Drawing.Color.Black;
			this.Splitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
			this.Splitter1.GripLightColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(241)))), ((int)(((byte)(241)))));
			this.Splitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground;
			this.Splitter1.HotBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(1)))), ((int)(((byte)(115)))), ((int)(((byte)(199)))));
			this.Splitter1.HotBackColor2 = System.Drawing.Color.Empty;
			this.Splitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2;
			this.Splitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground;
			this.Splitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter1.HotExpandLineColor = System.Drawing.Color.Black;
			this.Splitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
			this.Splitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter1.HotGripLightColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(241)))), ((int)(((byte)(241)))));
			this.Splitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground;
			this.Splitter1.Location = new System.Drawing.Point(275, 0);
			this.langRes1.SetLRSable(this.Splitter1, Common.LRSOption.Equals);
			this.Splitter1.Margin = new System.Windows.Forms.Padding(4);
			this.Splitter1.Name = "Splitter1";
			this.Splitter1.Size = new System.Drawing.Size(5, 698);
			this.Splitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007;
			this.Splitter1.TabIndex = 5;
			this.Splitter1.TabStop = false;
			// 
			// pnlListSet
			// 
			this.pnlListSet.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
			this.pnlListSet.Controls.Add(this.Splitter2);
			this.pnlListSet.Controls.Add(this.grpSTD);
			this.pnlListSet.Controls.Add(this.pnlPreviews);
			this.pnlListSet.DisabledBackColor = System.Drawing.Color.Empty;
			this.pnlListSet.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlListSet.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.pnlListSet.Location = new System.Drawing.Point(275, 0);
			this.langRes1.SetLRSable(this.pnlListSet, Common.LRSOption.Text);
			this.pnlListSet.Margin = new System.Windows.Forms.Padding(4);
			this.pnlListSet.Name = "pnlListSet";
			this.pnlListSet.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
			this.pnlListSet.Size = new System.Drawing.Size(773, 698);
			this.pnlListSet.TabIndex = 6;
			// 
			// Splitter2
			// 
			this.Splitter2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			this.Splitter2.BackColor2 = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter2.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter2.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground;
			this.Splitter2.Cursor = System.Windows.Forms.Cursors.HSplit;
			this.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.Splitter2.ExpandableControl = this.pnlPreviews;
			this.Splitter2.ExpandActionClick = false;
			this.Splitter2.ExpandActionDoubleClick = true;
			this.Splitter2.ExpandFillColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter2.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter2.ExpandLineColor = System.Drawing.Color.Black;
			this.Splitter2.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
			this.Splitter2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.Splitter2.ForeColor = System.Drawing.Color.Black;
			this.Splitter2.GripDarkColor = System.Drawing.Color.Black;
			this.Splitter2.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
			this.Splitter2.GripLightColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(241)))), ((int)(((byte)(241)))));
			this.Splitter2.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground;
			this.Splitter2.HotBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(1)))), ((int)(((byte)(115)))), ((int)(((byte)(199)))));
			this.Splitter2.HotBackColor2 = System.Drawing.Color.Empty;
			this.Splitter2.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2;
			this.Splitter2.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground;
			this.Splitter2.HotExpandFillColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter2.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter2.HotExpandLineColor = System.Drawing.Color.Black;
			this.Splitter2.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText;
			this.Splitter2.HotGripDarkColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(204)))), ((int)(((byte)(204)))));
			this.Splitter2.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder;
			this.Splitter2.HotGripLightColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(241)))), ((int)(((byte)(241)))));
			this.Splitter2.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground;
			this.Splitter2.Location = new System.Drawing.Point(5, 459);
			this.langRes1.SetLRSable(this.Splitter2, Common.LRSOption.Equals);
			this.Splitter2.Margin = new System.Windows.Forms.Padding(4);
			this.Splitter2.Name = "Splitter2";
			this.Splitter2.Size = new System.Drawing.Size(768, 5);
			this.Splitter2.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007;
			this.Splitter2.TabIndex = 6;
			this.Splitter2.TabStop = false;
			// 
			// pnlPreviews
			// 
			this.pnlPreviews.AutoSize = true;
			this.pnlPreviews.Controls.Add(this.grpPreview1);
			this.pnlPreviews.Controls.Add(this.grpPreview);
			this.pnlPreviews.DisabledBackColor = System.Drawing.Color.Empty;
			this.pnlPreviews.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.pnlPreviews.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.pnlPreviews.Location = new System.Drawing.Point(5, 464);
			this.langRes1.SetLRSable(this.pnlPreviews, Common.LRSOption.Text);
			this.pnlPreviews.Margin = new System.Windows.Forms.Padding(4);
			this.pnlPreviews.Name = "pnlPreviews";
			this.pnlPreviews.Size = new System.Drawing.Size(768, 234);
			this.pnlPreviews.TabIndex = 9;
			// 
			// grpPreview1
			// 
			this.grpPreview1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)));
			this.grpPreview1.BackColor = System.Drawing.Color.Transparent;
			this.grpPreview1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.grpPreview1.ForeColor = System.Drawing.Color.Black;
			this.grpPreview1.Location = new System.Drawing.Point(274, 0);
			this.langRes1.SetLRSable(this.grpPreview1, Common.LRSOption.Text);
			this.grpPreview1.Margin = new System.Windows.Forms.Padding(4);
			this.grpPreview1.Name = "grpPreview1";
			this.grpPreview1.Padding = new System.Windows.Forms.Padding(4, 4, 4, 4);
			this.grpPreview1.Size = new System.Drawing.Size(250, 216);
			this.grpPreview1.TabIndex = 8;
			this.grpPreview1.TabStop = false;
			this.grpPreview1.Text = "#Preview1";
			// 
			// grpPreview
			// 
			this.grpPreview.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
			| System.Windows.Forms.AnchorStyles.Left)));
			this.grpPreview.BackColor = System.Drawing.Color.Transparent;
			this.grpPreview.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
			this.grpPreview.ForeColor = System.Drawing.Color.Black;
			this.grpPreview.Location = new System.Drawing.Point(8, 0);
			this.langRes1.SetLRSable(this.grpPreview, Common.LRSOption.Text);
			this.grpPreview.Margin = new System.Windows.Forms.Padding(4);
			this.grpPreview.Name = "grpPreview";
			this.grpPreview.Padding = new System.Windows.Forms.Padding(4, 4, 4, 4);
			this.grpPreview.Size = new System.Drawing.Size(256, 216);
			this.grpPreview.TabIndex = 7;
			this.grpPreview.TabStop = false;
			this.grpPreview.Text = "#Preview";
			// 
			// PropertyStorage1
			// 
			this.PropertyStorage1.DataSetName = "PropertyStorageSet";
			this.PropertyStorage1.Locale = new System.Globalization.CultureInfo("en-US");
			this.langRes1.SetLRSable(this.PropertyStorage1, Common.LRSOption.Text);
			this.PropertyStorage1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
			this.PropertyStorage1.SourceFileName = "adminS.str";
			// 
			// flexSTD
			// 
			this.flexSTD.AllowEditing = false;
			this.flexSTD.AllowFiltering = true;
			this.flexSTD.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
			this.flexSTD.ColumnInfo = "10,0,0,0,0,115,Columns:0{Width:157;}\t1{Width:157;}\t2{Width:157;}\t3{Width:157;}\t" +
"4{Width:157;}\t5{Width:157;}\t6{Width:157;}\t7{Width:157;}\t8{Width:157;}\t";
			this.flexSTD.DataSource_NEW = this.DocGroupReport1;
			this.flexSTD.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flexSTD.ExtendLastCol = true;
			this.flexSTD.ExtraExportableColumns = new string[0];
			this.flexSTD.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None;
			this.flexSTD.HidePropClasses = new AlleVia.Common.Streams.PROP_CLASS[0];
			this.flexSTD.IDColumnName = "id_doc";
			this.flexSTD.Language = C1.Util.Localization.Language.ENGLISH;
			this.flexSTD.Location = new System.Drawing.Point(4, 21);
			this.langRes1.SetLRSable(this.flexSTD, Common.LRSOption.Equals);
			this.flexSTD.Margin = new System.Windows.Forms.Padding(4);
			this.flexSTD.Name = "flexSTD";
			this.flexSTD.Rows.DefaultSize = 23;
			this.flexSTD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox;
			this.flexSTD.Size = new System.Drawing.Size(760, 433);
			this.flexSTD.TabIndex = 0;
			// 
			// STD
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(120F, 120F);
			this.BackColor = System.Drawing.Color.Transparent;
			this.Controls.Add(this.Splitter1);
			this.Controls.Add(this.pnlListSet);
			this.Controls.Add(this.pnlCatInfo);
			this.langRes1.SetLRSable(this, Common.LRSOption.Text);
			this.Margin = new System.Windows.Forms.Padding(5);
			this.Name = "STD";
			this.Size = new System.Drawing.Size(1048, 698);
			((System.ComponentModel.ISupportInitialize)(this.langRes1)).EndInit();
			this.grpCat.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.CatDictReport1)).EndInit();
			this.grpSTD.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.DocGroupReport1)).EndInit();
			this.pnlCatInfo.ResumeLayout(false);
			this.pnlListSet.ResumeLayout(false);
			this.pnlListSet.PerformLayout();
			this.pnlPreviews.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.PropertyStorage1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.flexSTD)).EndInit();
			this.ResumeLayout(false);

		}

		#endregion


		#endregion

		#region " Init "
		private readonly DOCATTRIB[] DocAttPN;
		private readonly DOCATTRIB[] DocAttFP;

		/// <summary>
		/// Order matters: the column filter is set before categories load, and _loadOK is set only
		/// after DB_Load succeeds, so SetUpCatInfo and resolveState see a loaded page. Any
		/// exception shows the corrupted-database message and leaves the page unloaded.
		/// </summary>
		private void InitForm()
		{
			try
			{
				DocGroupReport1.DAfilter.Clear();
				if (this.ShowFullPath)
				{
					DocGroupReport1.DAfilter.AddFrom(DocAttFP);
				}
				else
				{
					DocGroupReport1.DAfilter.AddFrom(DocAttPN);
				}

				/// load categories
				CatDict1.DB_Load();

				_loadOK = true;
				flexSTD.LoadOk = true;

				SetUpCatInfo();


				resolveState();
			}
			catch (Exception)
			{
				MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaCorrupted", "#<dbaCorrupted>"], MessageBoxIcon.Exclamation, this.FindForm().Text);
			}
		}

		private void SetUpCatInfo()
		{
			try
			{
				// When the tree has no nodes, Nodes[0] throws and the catch reports zero counts
				// and clears the grid title.
				tvwCat.SelectedNode = (CatNode)tvwCat.Nodes[0];
				tvwCats_CatNodeSelected(tvwCat.SelectedNode);
			}
			catch (Exception)
			{
				CountTextChanged?.Invoke(0, 0);
				grpSTD.Text = "";
			}
		}

		private bool m_ShowPath;
		/// <summary>
		/// Before loading, only the flag is stored and InitForm applies it later; after loading,
		/// the column set is swapped and the report rebinds at once.
		/// </summary>
		public bool ShowFullPath
		{
			get
			{
				return m_ShowPath;
			}
			set
			{
				m_ShowPath = value;
				if (_loadOK)
				{
					DocGroupReport1.DAfilter.Clear();
					if (m_ShowPath)
					{
						DocGroupReport1.DAfilter.AddFrom(DocAttFP);
					}
					else
					{
						DocGroupReport1.DAfilter.AddFrom(DocAttPN);
					}
					DocGroupReport1.Rebind();
				}
			}
		}

		public void RebindProps()
		{
			// Assigning the current value still goes through the State setter, which reruns
			// resolveState and rebinds the properties.
			if (_loadOK == true && State == STDPState.UserDefined)
				State = STD.STDPState.UserDefined;
		}

		public void Bind()
		{
			InitForm();
		}

		public void RefreshData()
		{
			DocGroupReport1.Rebind();
		}

		private CatNode _SelectedIDCat;
		public CatNode SelectedIDCat
		{
			get
			{
				// Returns null while the tree is empty even if a node was stored; the stored node
				// is set only by end-category selection.
				if (tvwCat.Nodes.Count <= 0)
					return null;
				return _SelectedIDCat;
			}
		}


		#endregion

		#region " Methods "

		//Show count af leafs and category items
		private void tvwCats_CatNodeSelected(CatNode cnode)
		{
			// Reports the number of end nodes below the node and its document count; the flag
			// passed to CatSelected is true only for a node without children.
			int _EC;
			_EC = cnode.DocCount;

			CountTextChanged?.Invoke(cnode.getEndNodesCount(), _EC);

			CatSelected?.Invoke(cnode, cnode.Nodes.Count == 0);
		}

		private void tvwCats_EndCategorySelected(CatNode cnode)
		{
			// The property filter must be set before loadcats refills the documents, so the grid
			// binds with the right columns.
			if (_loadOK)
			{
				_SelectedIDCat = cnode;

				//set filter repports
				setupRepFilter(cnode.Ids);

				//load parts to repport
				loadcats(cnode.Ids);

				CatSelected?.Invoke(cnode, true);
				grpSTD.Text = "[ " + cnode.Specification + " ]";
			}
		}

		/// <summary>
		/// MerksOnly limits the report to the category's properties; stdProps calls ShowProps(true)
		/// and UserDefined calls ShowProps(false), since each branch evaluates the comparison for
		/// its own state.
		/// </summary>
		private void setupRepFilter(int[] ids)
		{
			this.DocGroupReport1.Pfilter.Clear();
			if (State == STDPState.MerksOnly)
			{
				this.DocGroupReport1.Pfilter.AddFrom(DBCache.CatProp.FindByIDs_CAT(ids));
			}
			else if (State == STDPState.stdProps)
			{
				ShowProps(State == STDPState.stdProps);
			}
			else
			{
				ShowProps(State == STDPState.stdProps);
			}
			DocGroupReport1.onRepFilterChanged();
		}




		private void ShowProps(bool std)
		{
			// Standard mode shows properties with ID_Prop up to VirtualStartPos; otherwise only
			// properties whose GUID is in INI.PropList are shown. AcceptChanges then commits the
			// flags.
			foreach (AlleVia.SMAP.Document.PropertyStorageSet.PropRow r in PropertyStorage1.Prop)
			{
				if (std)
				{
					r.Visible = r.ID_Prop <= AlleVia.SMAP.Document.Cache.StdProperties.VirtualStartPos;
				}
				else
				{
					r.Visible = INI.PropList.Contains(r.GUID);
				}
			}
			PropertyStorage1.AcceptChanges();
		}


		/// <summary>
		/// Adds one filter term per category id, each with a single CATEGORY equals clause, then
		/// raises onFilterChanged once. The elapsed seconds are sent through TimeTextChanged; a
		/// start at 10:00:01.5 and an end at 10:00:03.0 report 1.5.
		/// </summary>
		private void loadcats(int[] ids_cat)
		{
			this.FindForm().Cursor = Cursors.WaitCursor;
			TimeSpan startTime;
			startTime = default(TimeSpan);
			TimeSpan endTime;
			endTime = default(TimeSpan);
			startTime = Microsoft.VisualBasic.DateAndTime.Now.TimeOfDay;

			// Forces a collection and waits for finalizers before the collection is refilled.
			System.GC.Collect();
			System.GC.WaitForPendingFinalizers();
			StdDocs.Filter.Clear();

			foreach (int idc in ids_cat)
			{
				var dnf = new DocDNFTerm();
				dnf.AddDocClause(DOCATTRIB.CATEGORY, Comparation.EQ, idc);
				StdDocs.Filter.DocFilter.Add(dnf);
			}
			StdDocs.onFilterChanged();

			endTime = Microsoft.VisualBasic.DateAndTime.Now.TimeOfDay;
			TimeTextChanged?.Invoke(endTime.TotalSeconds - startTime.TotalSeconds);

			this.FindForm().Cursor = Cursors.Default;
		}

		/// <summary>
		/// Unlike end-category selection, this neither checks _loadOK nor updates SelectedIDCat,
		/// uses the available-size title and sorts afterwards.
		/// </summary>
		internal void LoadCatNode(CatNode cnode)
		{
			setupRepFilter(cnode.Ids);
			loadcats(cnode.Ids);
			this.grpSTD.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAvailableSize", "#<dbaAvailableSize>"] + " - " + cnode.Specification;
			SortOrder();
		}

		/// <summary>
		/// Sorts ascending by the first column whose name parses as a positive integer found in the
		/// category's property list. With columns "id_doc", "17", "23" and only 23 listed, "id_doc"
		/// fails to convert and stays -1, 17 is skipped, and the grid sorts by "23".
		/// </summary>
		private void SortOrder()
		{
			PropertyIDList cpi = null;
			if (this.SelectedIDCat != null)
			{
				cpi = DBCache.CatProp.FindByIDs_CAT(SelectedIDCat.Ids);
				for (int i = 0; i <= flexSTD.Cols.Count - 1; i++)
				{
					string colName = flexSTD.Cols[i].Name;
					int id = -1;
					try
					{
						id = System.Convert.ToInt32(colName);
					}
					catch
					{
					}
					if (id > 0 && cpi.Contains(id))
					{
						flexSTD.Sort(colName, C1.Win.C1FlexGrid.SortFlags.Ascending);
						break;
					}
				}
			}
		}
		#endregion

		#region " Stock "

		/// <summary>
		/// Stored in INI.StdMode and read back through State.
		/// </summary>
		public enum STDPState
		{
			MerksOnly = 0,
			stdProps = 1,
			UserDefined = 2
		}

		/// <summary>
		/// The mode is persisted in INI, and setting it reapplies it at once through resolveState.
		/// </summary>
		internal STD.STDPState State
		{
			get
			{
				return INI.StdMode;
			}
			set
			{
				INI.StdMode = value;
				resolveState();

			}
		}


		private void resolveState()
		{
			if (!_loadOK)
				return;

			// Storage is detached first and reattached for stdProps and UserDefined, so MerksOnly
			// leaves the report without property storage.
			this.DocGroupReport1.PropertyStorage = null;
			switch (INI.StdMode)
			{
				case STDPState.stdProps:
					this.DocGroupReport1.PropertyStorage = this.PropertyStorage1;
					break;
				case STDPState.UserDefined:
					this.DocGroupReport1.PropertyStorage = this.PropertyStorage1;
					break;
				case STDPState.MerksOnly:
					break;
			}

			// Lets pending UI messages run before the wait cursor is shown; the current category's
			// filter is then rebuilt before rebinding.
			Application.DoEvents();
			this.FindForm().Cursor = Cursors.WaitCursor;

			if (SelectedIDCat != null)
			{
				setupRepFilter(SelectedIDCat.Ids);
			}
			DocGroupReport1.Rebind();
			Application.DoEvents();

			this.FindForm().Cursor = Cursors.Default;
		}

		#endregion



		protected override void OnVisibleChanged(EventArgs e)
		{
			// The base handler runs, and the grid re-raises its current row change when shown,
			// only once the page has loaded.
			if (_loadOK)
			{
				base.OnVisibleChanged(e);

				if (base.Visible)
				{
					flexSTD.ForceRowColChange();
				}

			}
		}




		/// <summary>
		/// The three handlers only set State; the setter does the persisting and rebinding.
		/// </summary>
		private void rbMerks_Click(object sender, EventArgs e)
		{
			State = STDPState.MerksOnly;
		}

		private void rbStandard_Click(object sender, EventArgs e)
		{
			State = STDPState.stdProps;
		}

		private void rbSelected_Click(object sender, EventArgs e)
		{
			State = STDPState.UserDefined;
		}


		/// <summary>
		/// FindDocs maps each hit to a long key combining category id and version; FindCats holds
		/// the distinct keys, FindIndex is the 1-based position in FindCats, and FindCatDocs the
		/// ids still to visit in the current key's group.
		/// </summary>
		internal Dictionary<DBDocument, long> FindDocs;
		private long[] FindCats;
		private int FindIndex;
		private List<int> FindCatDocs;
		private int FindCatID;
		private int FindCatVer;

		/// <summary>
		/// Returns the total hit count, or 0 with no hits. The cursor is restored in finally even
		/// when the search throws; FindNext(false) then starts at the first group because
		/// FindCatDocs is empty.
		/// </summary>
		internal int FindFirst(string query, bool wholeWord, bool caseSens)
		{
			FindForm().Cursor = Cursors.WaitCursor;
			try
			{
				if (FindDocs != null)
				{
					FindDocs.Clear();
					FindDocs = null;
				}
				FindDocs = AlleVia.SMAP.Controls.FindManagerItem.FindDocumentsInDB(query, wholeWord, caseSens);
				FindCats = FindDocs.Values.Distinct().ToArray();
			}

			finally
			{
				FindForm().Cursor = Cursors.Default;
			}

			if (FindDocs.Count == 0)
				return 0;

			FindIndex = 0;
			FindCatDocs = new List<int>();
			this.FindNext(false);

			return FindDocs.Count;
		}

		internal int FindNext(bool skipGroup)
		{
			// Returns -1 until FindFirst has produced hits.
			if (FindDocs == null)
				return -1;

			if (FindDocs.Count == 0)
				return -1;

			// Moves to the next group when the current one is used up or skipGroup is set,
			// wrapping: with 3 keys, FindIndex 3 becomes 4, then 1.
			if (FindCatDocs.Count == 0 | skipGroup)
			{
				FindIndex += 1;
				if (FindIndex > FindCats.Count())
					FindIndex = 1;
				long cat_ver = FindCats[FindIndex - 1];

				// Splits the key by 10000000000: 120000000005 gives FindCatID 12 and FindCatVer 5.
				FindCatID = System.Convert.ToInt32(cat_ver / 10000000000);
				FindCatVer = System.Convert.ToInt32(cat_ver - FindCatID * 10000000000);
				FindCatDocs = FindDocs.Where(pair => pair.Value == cat_ver).Select(pair => pair.Key.ID).ToList();
			}

			int _docid = FindSelectDoc(FindCatDocs.ToArray());

			// Only a positive id is removed, so the next call moves to the next document; 0 or -1
			// leaves the group as it was.
			if (_docid > 0)
				FindCatDocs.Remove(_docid);

			return this.FindIndex;
		}

		public string GetCatBranch(int id_cat)
		{
			// Falls back to the id as text when the dictionary lacks it.
			if (CatDict1 != null && CatDict1.Contains(id_cat))
			{
				return CatDict1[id_cat].Branch;
			}
			else
			{
				return id_cat.ToString();
			}
		}


		internal int FindSelectDoc(int[] doc_ids)
		{
			int retVal = 0;
			// Gives -1 when the tree can't select the node for FindCatID and FindCatVer; otherwise
			// the grid's SelectDoc result.
			if (tvwCat.SelectNode(this.FindCatID, this.FindCatVer) != null)
			{
				retVal = flexSTD.SelectDoc(doc_ids);
			}
			else
			{
				retVal = -1;
			}
			return retVal;
		}

		#region " Version categories branches "

		public Controls.CatViewer.VersionBranchesModeEnum VersionBranchesMode
		{
			get
			{
				return tvwCat.VersionBranchesMode;
			}
			set
			{
				Controls.CatViewer.VersionBranchesModeEnum oldVersionBranchesMode = tvwCat.VersionBranchesMode;

				tvwCat.VersionBranchesMode = value;

				// The before/after notification pair runs only on a real change, so the tree's
				// data source is refreshed once per mode switch.
				if (oldVersionBranchesMode != value)
				{
					CatDictReport1.NotifyBeforeDataChange();
					CatDictReport1.NotifyAfterDataChange();
				}
			}
		}

		#endregion

		#region " Event Handlers "

		/// <summary>
		/// Subtracts removed documents from the counts: for [(5,2),(7,1)] the selected node and its
		/// first child drop by 3, and the rows for categories 5 and 7 drop by 2 and 1. Rows that
		/// can't be found are ignored.
		/// </summary>
		private void DecreaseSelCnode(Tuple<int, int>[] cat_cnt)
		{
			int _list_cnt = cat_cnt.Sum(pair => pair.Item2);

			this.SelectedIDCat.DocCount -= _list_cnt;
			foreach (Tuple<int, int> pair in cat_cnt)
			{
				try { this.CatDictReport1.CatTable.FindByid_cat(pair.Item1).DocCount -= pair.Item2; } catch { }
			}
			if (this.SelectedIDCat.Nodes.Count > 0)
				(this.SelectedIDCat.Nodes[0] as CatNode).DocCount -= _list_cnt;

			CatSelected?.Invoke(this.SelectedIDCat, true);
		}


		private void CountChanged()
		{
			try
			{
				// The host reloads counts before the page reads them; with no tree or no selection
				// zeros are reported and the preview is cleared.
				ReloadCountsRequired?.Invoke();

				if (tvwCat.Nodes.Count == 0 || tvwCat.SelectedNode == null)
				{
					CountTextChanged?.Invoke(0, 0);
					resetPreview();
				}
				else
				{
					// The selected node's count is overwritten with the number of documents now in
					// the collection.
					this.SelectedIDCat.DocCount = (this.StdDocs as DocArray).Count;
					CountTextChanged?.Invoke(tvwCat.SelectedNode?.getEndNodesCount() ?? 0, this.SelectedIDCat?.DocCount ?? 0);
				}

				// Only one row left means no data rows (data starts at row 1 elsewhere), so the
				// grid gets 8 columns and the title "[]".
				if (flexSTD.Rows.Count == 1)
				{
					flexSTD.Cols.Count = 8;
					this.grpSTD.Text = "[]";
				}

			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Collects the ids of leaf nodes only; ids on inner nodes are never added, while a leaf
		/// passed in contributes its own ids.
		/// </summary>
		private void RecGetCatID(CatNode node, CatListID C)
		{

			if (node.Nodes.Count == 0)
			{
				foreach (int _id in node.Ids)
					C.Add(_id);
				return;
			}
			foreach (CatNode g in node.Nodes)
			{
				if (g.Nodes.Count == 0)
				{
					foreach (int _id in g.Ids)
						C.Add(_id);
				}
				else
					RecGetCatID(g, C);
			}
		}

		/// <summary>
		/// Deletes every category row whose DocCount is 0. Ids are gathered in E and rows are
		/// removed in a second loop, so the table isn't changed while it is enumerated. The
		/// notification and TotalCategoriesChanged run only if something was deleted.
		/// </summary>
		internal void RemoveEmptyCats()
		{

			this.FindForm().Cursor = Cursors.WaitCursor;
			bool _has_deleted_cats = false;
			Base.IDSet E = new IDSet();

			//delete record in table cat for each empty category
			DB.DBCat.RaiseEvents = false;
			foreach (var r in this.CatDictReport1.CatTable)
			{
				if (r.DocCount == 0)
				{
					DB.DBCat.RemoveCategory(r.id_cat);
					E.Add(r.id_cat);
					_has_deleted_cats = true;
				}
			}

			foreach (int id_cat in E)
			{
				(this.CatDictReport1.Table as Document.repTable.CatDataTable).RemoveCatRow((this.CatDictReport1.Table as Document.repTable.CatDataTable).FindByid_cat(id_cat));
			}



			DB.DBCat.RaiseEvents = true;

			this.FindForm().Cursor = Cursors.Default;

			if (_has_deleted_cats)
			{
				CatDictReport1.NotifyAfterDataChange();
				TotalCategoriesChanged?.Invoke();
			}
		}

		/// <summary>
		/// Asks for confirmation, then shows a modeless wait form while deleting the selected
		/// category and all of its descendants.
		/// </summary>
		internal void CAT_Delete(string deleteText)
		{
			PropertyIDList E = new PropertyIDList();

			if (MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaCatDelete", "#<dbaCatDelete>"] + "\r\n" + this.tvwCat.SelectedNode.FullPath, MessageBoxButtons.YesNo, MessageBoxIcon.Question, deleteText) == DialogResult.No)
				return;

			Application.DoEvents();

			var form = new frmWaitProcess();
			form.Text = frmAdmin.TextHeader;
			var FF = form;
			FF.lblSearchForServer.Text = LocalLRS.GetStr("strDeleting", null) + " [" + this.tvwCat.SelectedNode.Text + "]";
			Form Form1 = this.FindForm();
			FF.pcbIcon.Image = Form1.Icon.ToBitmap();
			FF.pcbIcon.Show();
			FF.Show(Form1);
			Application.DoEvents();

			this.FindForm().Cursor = Cursors.WaitCursor;
			DB.DBCat.RaiseEvents = false;

			string selected_cat_path = this.tvwCat.SelectedNode.FullPath.ToUpper();
			foreach (DictionaryEntry pair in this.tvwCat.NodesHT)
			{
				string _catpath = pair.Key.ToString();
				// Matching the path itself or the path plus a backslash keeps siblings out:
				// "PARTS\BOLTS" matches "PARTS\BOLTS\M8" but not "PARTS\BOLTSX".
				if (_catpath == selected_cat_path || _catpath.StartsWith(selected_cat_path + "\\"))
				{
					foreach (int id_cat in (pair.Value as CatNode).Ids)
					{
						DB.DBCat.RemoveCategory(id_cat);
						E.Add(id_cat);
					}
				}
			}

			/// send event to all subcomponents for performig some action after category is deleted
			int[] e = new int[E.Count];
			for (int i = 0; i <= E.Count - 1; i++)
				e[i] = E[i];

			// Events are turned back on before a single onCategoriesDeleted call carries every
			// removed id.
			DB.DBCat.RaiseEvents = true;

			DB.DBCat.onCategoriesDeleted(e);
			this.ReloadCountsRequired?.Invoke();

			// The documents, preview and report are cleared, and the first node is reselected once
			// the wait form is closed.
			this.StdDocs.Clear();
			resetPreview();
			this.DocGroupReport1.Rebind();

			FF.Close();
			try
			{
				FF.Dispose();
			}
			catch
			{
			}
			this.SetUpCatInfo();
			this.FindForm().Cursor = Cursors.Default;
			FF = null;
		}
		#endregion



		internal void ExpandSelectedNode(bool expandSubnodes)
		{
			tvwCat.ExpandSelectedNode(expandSubnodes);
		}

		internal void CollapseSelectedNode(bool collapseSubnodes)
		{
			tvwCat.CollapseSelectedNode(collapseSubnodes);
		}

		#region upgrade


		/// <summary>
		/// Collects the leaf category ids under the selected node. PrepareData then runs on a
		/// worker thread while a modal wait form is shown. The worker posts its Close calls through
		/// BeginInvoke because WinForms controls must be touched on the UI thread. ShowDialog
		/// returns once the form closes, and the upgrade dialog opens only if preparation
		/// succeeded.
		/// </summary>
		internal void CAT_Upgrade()
		{
			if (tvwCat.SelectedNode == null)
				return;
			string SelectionCatName = this.tvwCat.SelectedNode.FullPath;
			CatListID ID_CATs = new CatListID();
			this.RecGetCatID(this.tvwCat.SelectedNode, ID_CATs);

			var context = new UpgradeCommandContext();
			foreach (int id_cat in ID_CATs)
				context.CategoryIdList.Add(id_cat);


			var uc = new UpgradeCommand();

			bool dataPrepared = false;

			var form = new frmWaitProcess();
			form.Text = frmAdmin.TextHeader;
			var FF = form;

			var t = System.Threading.Tasks.Task.Run(() =>
			{
				try
				{
					uc.PrepareData(context);
					dataPrepared = true;

					this.BeginInvoke(new Action(() =>
					{
						FF.Close();
					}));
				}
				catch (Exception exc)
				{
					dataPrepared = false;
					this.BeginInvoke(new Action(() =>
					{
						MessageBox.Show(exc.ToString());
						FF.Close();
					}));
				}
			});

			FF.lblSearchForServer.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaCompareDatabaseWait", "#<dbaCompareDatabaseWait>"];

			var Form1 = (Form)FindForm();
			FF.pcbIcon.Image = Form1.Icon.ToBitmap();
			FF.pcbIcon.Show();
			FF.StartPosition = FormStartPosition.CenterParent;
			FF.TopMost = false;
			FF.ShowDialog(Form1);

			if (dataPrepared)
			{
				var form2 = new frmUpgradeCommand(context);
				form2.StartPosition = FormStartPosition.CenterParent;
				form2.ShowDialog(this);
			}
		}
		#endregion


		#region Generate
		internal void CAT_Gen()
		{
			if (tvwCat.SelectedNode == null)
				return;
			this.FindForm().Cursor = Cursors.WaitCursor;

			CatListID C = new CatListID();
			this.RecGetCatID(this.tvwCat.SelectedNode, C);

			// Looks for any document with status ORIGINAL in the leaf categories and stops at the
			// first. If none is found, generation is refused with a message.
			bool check = false;
			foreach (int id in C)
			{
				Category _cat = new Category();
				_cat.DB_Load(id);
				foreach (DictionaryEntry entry in _cat)
				{
					if (((SMAP.Document.StdDocument)entry.Value).StatusID == SMAP.Base.STATUS.ORIGINAL)
						check = true;
					if (check)
						break;
				}
				if (check)
					break;
			}
			if (!check)
			{
				MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAllFilesAlreadyGenerated", "All fileas have been already generated. Process won't continue."], Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
				this.FindForm().Cursor = Cursors.Default;
				return;
			}

			// The CAD session is quit afterwards only when CAD_Get_Object returned false.
			bool _existed_cad = Base.Cad.CadServer.CADMan.CAD_Get_Object();

			// Generation runs between EventRememberStart and EventRememberEnd. The collection is
			// refiltered afterwards only if it holds documents.
			this.StdDocs.EventRememberStart();
			var F = new frmProgress("");
			F.Generate_Cats(C);
			F.Dispose();
			this.StdDocs.EventRememberEnd();


			if (this.StdDocs.Count > 0)
				this.StdDocs.onFilterChanged();

			if (!_existed_cad)
			{
				Base.Cad.CadServer.CADMan.Quit();
			}
			this.FindForm().Cursor = Cursors.Default;
			Application.DoEvents();
		}


		//Generate all categories
		public void CAT_GenAll()
		{
			// Does what CAT_Gen does for every root node's leaves, without the CAD start and quit
			// step.
			this.FindForm().Cursor = Cursors.WaitCursor;

			SMAP.Base.CatListID C = new SMAP.Base.CatListID();
			foreach (CatNode n in tvwCat.Nodes)
			{
				this.RecGetCatID(n, C);
			}

			bool check = false;
			foreach (int id in C)
			{
				Category _cat = new Category();
				_cat.DB_Load(id);
				foreach (DictionaryEntry entry in _cat)
				{
					if (((SMAP.Document.StdDocument)entry.Value).StatusID == SMAP.Base.STATUS.ORIGINAL)
						check = true;
					if (check)
						break;
				}
				if (check)
					break;
			}
			if (!check)
			{
				MsgBox.Create().Show(Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "dbaAllFilesAlreadyGenerated", "All fileas have been already generated. Process won't continue."], Branding.AppName, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
				this.FindForm().Cursor = Cursors.Default;
				return;
			}

			this.StdDocs.EventRememberStart();
			var F = new frmProgress("");
			F.Generate_Cats(C);
			F.Dispose();
			this.StdDocs.EventRememberEnd();


			if (this.StdDocs.Count > 0)
				this.StdDocs.onFilterChanged();

			this.FindForm().Cursor = Cursors.Default;

			Application.DoEvents();
		}
		#endregion

		#region control event handlers

		private void flexSTD_AllCountChanged()
		{
			CountChanged();
		}

		private void flexSTD_ListCountChanged(Tuple<int, int>[] cat_cnt)
		{
			DecreaseSelCnode(cat_cnt);
		}

		/// <summary>
		/// The event is forwarded even for a null document; preview errors are swallowed, so a
		/// failing preview doesn't block selection.
		/// </summary>
		private void flexSTD_DocumentSelected(DocFuncOptions options, DBDocument D)
		{
			DocumentSelected?.Invoke(options, D);

			if (D != null)
			{
				D.ViewPath();
				try
				{
					setPreview(D);
				}
				catch (Exception)
				{

				}

			}
		}
		#endregion
		#region " Preview "

		/// <summary>
		/// Empties both preview boxes and detaches the document from the tab control.
		/// </summary>
		internal void resetPreview()
		{
			this.grpPreview.Controls.Clear();
			this.grpPreview1.Controls.Clear();
			previewTab.Document = default(DBDocument);
			previewTab.TabPages.Clear();
		}

		private void setPreview(DBDocument doc)
		{
			// Reselecting the same document keeps the current preview. With one tab page its first
			// control moves straight into the second box, with several the whole tab control goes
			// there, and with none the box stays empty.
			if (_lastPrevDoc != doc)
			{
				this._lastPrevDoc = doc;

				resetPreview();

				previewTab.Document = doc;
				grpPreview.Controls.Add(previewTab.PreviewControl);
				previewTab.PreviewControl.Dock = DockStyle.Fill;

				if (this.previewTab.TabPages.Count == 1)
				{
					var ctl = this.previewTab.TabPages[0].Controls[0];
					grpPreview1.Controls.Add(ctl);
					ctl.Dock = DockStyle.Fill;
					ctl.Visible = true;
				}
				else if (this.previewTab.TabPages.Count > 1)
				{
					grpPreview1.Controls.Add(previewTab);
					previewTab.Dock = DockStyle.Fill;
				}
			}
		}

		private PreviewTab previewTab;
		private DBDocument _lastPrevDoc = null;

		#endregion

		#region " form "

		private bool bSizeLoaded;
		private void STD_Load(object sender, System.EventArgs e)
		{
			this.flexSTD.AllowFiltering = true;
			// The grid's language follows the current UI language.
			this.flexSTD.Language = AlleVia.SMAP.Base.LocalLRS.GetFlexGridLang(AlleVia.SMAP.Base.LocalLRS.LangUI);
		}

		#endregion

		#region "Filters in Grid"

		void setColumnFilter()
		{
			// Reapplied on every row or column change, so columns added by a rebind also get
			// filtering by value.
			foreach (C1.Win.C1FlexGrid.Column fcol in this.flexSTD.Cols)
				fcol.AllowFiltering = C1.Win.C1FlexGrid.AllowFiltering.ByValue;
		}

		private void flexSTD_RowColChange(object sender, System.EventArgs e)
		{
			setColumnFilter();
		}

		#endregion

		private void pnlPreviews_Resize(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Sets the priority for every leaf id under the selected path, using the same prefix rule
		/// as CAT_Delete. The grid reloads only when the category being shown is among them.
		/// </summary>
		internal void SetSelectedCatPriority(int prior)
		{
			if (tvwCat.SelectedNode == null)
				return;

			string catpath = tvwCat.SelectedNode.FullPath;
			catpath = catpath.ToUpper();

			CatNode node = null;
			bool current_affected = false;
			foreach (DictionaryEntry _entry in tvwCat.NodesHT)
			{
				if (Convert.ToString(_entry.Key).StartsWith(catpath + "\\") || Convert.ToString(_entry.Key) == catpath)
				{
					node = (CatNode)_entry.Value;
					if (node.Nodes.Count == 0)
					{
						foreach (int id in node.Ids)
						{
							AlleVia.SMAP.Base.DB.DBCat.Update_Priority_Cat(id, prior);
							if (this.SelectedIDCat != null && this.SelectedIDCat.ID == id)
								current_affected = true;
						}
					}
				}
			}

			if (current_affected)
				loadcats(this.SelectedIDCat.Ids);
		}

		protected bool IsRowSelected(C1.Win.C1FlexGrid.Row row)
		{
			// Rows hidden by filtering are excluded even if they are selected.
			return row.Selected && row.Visible;
		}

		//'Select priority of part
		internal void SetSelectedPartPriority(int prior)
		{
			// Updates each visible selected row's document, then reloads the current category.
			foreach (C1.Win.C1FlexGrid.Row r in flexSTD.Rows)
			{
				if (IsRowSelected(r))
					SMAP.Base.DB.DBDoc.UpdateDocPriority(Convert.ToInt32(r["id_doc"]), prior);
			}

			loadcats(this.SelectedIDCat.Ids);
		}

		private void pnlPreviews_SizeChanged(object sender, System.EventArgs e)
		{
			// The boxes are square with side equal to the panel height unless two of them plus 8
			// px won't fit across. For height 234 and width 400, 476 >= 400, so the side becomes
			// 400/2 - 8 = 192; the second box sits 6 px right of the first.
			int sqa = pnlPreviews.Height;
			if (2 * sqa + 8 >= pnlPreviews.Width)
			{
				sqa = System.Convert.ToInt32(pnlPreviews.Width / 2 - 8);
			}
			grpPreview.Size = new Size(sqa, sqa);
			grpPreview1.Left = grpPreview.Left + grpPreview.Width + 6;
			grpPreview1.Size = new Size(sqa, sqa);
		}

		//'Check if all parts in selected category are generael
		internal bool IsAllSelectedCategoryItemsGenerated()
		{
			// Returns true with no selection. It returns false for a node with children and ID <=
			// 0, for an empty grid, or at the first ORIGINAL document; rows whose lookup throws
			// are skipped.
			CatNode catn = this.tvwCat.SelectedNode;
			if (catn != null)
			{
				if ((catn.Nodes.Count == 0 | catn.ID > 0) == false)
				{
					return false;
				}
				if (flexSTD.Rows.Count > 1)
				{
					for (int i = 1; i <= flexSTD.Rows.Count - 1; i++)
					{
						try
						{
							if (((DBDocument)this.StdDocs[System.Convert.ToInt32(flexSTD[i, "id_doc"])]).StatusID == SMAP.Base.STATUS.ORIGINAL)
							{
								return false;
							}
						}
						catch
						{

						}
					}
				}
				else
				{
					return false;
				}
			}
			return true;
		}

		/// <summary>
		/// Gathers leaf ids under the selected path. The grid reloads only when the dialog returns
		/// OK and the shown category was among them.
		/// </summary>
		public void AddCustomPropsCat()
		{
			if (tvwCat.SelectedNode == null)
				return;

			List<int> id_cats = new List<int>();

			string catpath = this.tvwCat.SelectedNode.FullPath.ToUpper();

			bool current_affected = false;
			CatNode node = null;
			foreach (DictionaryEntry entry in this.tvwCat.NodesHT)
			{
				if (Convert.ToString(entry.Key).StartsWith(catpath + "\\") || Convert.ToString(entry.Key) == catpath)
				{
					node = (CatNode)entry.Value;
					if (node.Nodes.Count == 0)
					{
						foreach (int id_cat in node.Ids)
						{
							id_cats.Add(id_cat);
							if (this.SelectedIDCat != null && this.SelectedIDCat.ID == id_cat)
								current_affected = true;
						}
					}
				}
			}

			if (id_cats.Count > 0)
			{
				var frm = new frmAddCustomProps() { Mode = frmAddCustomProps.AddingMode.Categories, Ids = id_cats };
				if (frm.ShowDialog(this) == System.Windows.Forms.DialogResult.OK && current_affected)
					this.LoadCatNode(this.SelectedIDCat);
				frm.Dispose();
			}
		}

		/// <summary>
		/// Uses the visible selected rows; an OK result reloads the current category.
		/// </summary>
		public void AddCustomProps()
		{
			List<int> id_docs = new List<int>();
			foreach (C1.Win.C1FlexGrid.Row r in flexSTD.Rows)
			{
				if (IsRowSelected(r))
					id_docs.Add(Convert.ToInt32(r["id_doc"]));
			}
			if (id_docs.Count > 0)
			{
				var frm = new frmAddCustomProps() { Mode = frmAddCustomProps.AddingMode.Documents, Ids = id_docs };
				if (frm.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
					this.LoadCatNode(this.SelectedIDCat);
				frm.Dispose();
			}
		}

		public void RenameVersion()
		{
			tvwCat.EditSelectedCategory();
		}
	}
}
