/*
 * Lets the user choose how file properties are migrated during an upgrade: none, all, or a subset
 * picked in a grid. On load the grid is bound to the cached property collection. Radio button
 * changes turn the grid and the overwrite checkbox on or off, restyle the rows, and set or clear
 * every row's Selected flag. CollectData writes the radio choice and the checkbox back into the
 * shared UpgradeCommandContext, turning grid rows into property objects by matching the id_guid
 * column against each cached property. The context has to be supplied through the second
 * constructor before CollectData runs.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using AlleVia.Common;
using AlleVia.Common.Streams;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Controls;
using AlleVia.SMAP.Document;


namespace AlleVia.SMAP.DBAdmin
{
    public partial class ctrlUpgradeCmdStep2 : UserControl, IUpgradeCommandStep
    {
        /// <summary>
        /// Wizard state shared with other steps; only the context constructor sets it, and
        /// CollectData writes into it.
        /// </summary>
        private Utilities.UpgradeCommandN.UpgradeCommandContext Context;
        /// <summary>
        /// Name of the grid style created in the constructor and applied to every row while the
        /// grid is read-only.
        /// </summary>
        private const string DISABLED_STYLE = "Disabled";

        private IContainer components;
        private GroupBoxC gbStep2;
        private GroupBoxC gbInstructions;
        private TextBoxC tbInstructions;
        private CheckBoxC cbOverwriteValuesOfFileProperties;
        private RadioButtonC rbMigrateSelectedFileProperties;
        private RadioButtonC rbMigrateAllFileProperties;
        private RadioButtonC rbDoNotMigrateFileProperties;
        private ReportGrid flexProp;
        private PropDictReport PropDict;
        private LangRes langRes1;


        public ctrlUpgradeCmdStep2()
        {
            InitializeComponent();

            SetInstructionText();

            // Syncs the overwrite checkbox with whichever radio the designer code left checked.
            EnableOVProperties();

            // The style is registered once here so ProcessGridColor can look it up by name.
            CellStyle sty = flexProp.Styles.Add(DISABLED_STYLE);
            sty.BackColor = Color.FromArgb(Convert.ToByte(240), Convert.ToByte(240), Convert.ToByte(240));
            sty.ForeColor = Color.DarkGray;
            sty.Border.Style = BorderStyleEnum.Single;
            sty.Border.Color = Color.LightGray;

        }

        /// <summary>
        /// Chaining to the parameterless constructor means the controls and the disabled style
        /// exist before the context is stored.
        /// </summary>
        public ctrlUpgradeCmdStep2(Utilities.UpgradeCommandN.UpgradeCommandContext context):this()
        {
            this.Context = context;            
        }

        /// <summary>
        /// Only one branch applies when a radio is checked. If no radio is checked, the migration
        /// mode and property set keep their previous values, but the overwrite flag is still
        /// written.
        /// </summary>
        public void CollectData()
        {
            if (rbDoNotMigrateFileProperties.Checked)
            {
                Context.PropertyMigration = Utilities.UpgradeCommandN.UpgradeCommandContext.EPropertyMigration.DoNotMigrateFileProperties;
                Context.SelectedFileProperties = new PropsDict();
            }
            if (rbMigrateAllFileProperties.Checked)
            {
                Context.PropertyMigration = Utilities.UpgradeCommandN.UpgradeCommandContext.EPropertyMigration.MigrateAllFileProperties;
                Context.SelectedFileProperties = GetAllProperties();
            }
            if (rbMigrateSelectedFileProperties.Checked)
            {
                Context.PropertyMigration = Utilities.UpgradeCommandN.UpgradeCommandContext.EPropertyMigration.MigrateSelectedFileProperties;
                Context.SelectedFileProperties = GetSelectedProperties();
            }


            Context.OverwriteValuesOfFileProperties = cbOverwriteValuesOfFileProperties.Checked;
        }

        /// <summary>
        /// For each cached property, every row in the view is scanned, so the cost grows as
        /// properties times rows. A row whose Selected value is not a bool, such as DBNull, counts
        /// as unselected. Result order follows the enumeration of DBCache.Properties.
        /// </summary>
        private PropsDict GetSelectedProperties()
        {
            PropsDict dict = new PropsDict();
            IEnumerable<DataRowView> view = ((TableReport_NEW)PropDict).Table.DefaultView.Cast<DataRowView>();

            foreach (System.Collections.DictionaryEntry entry in DBCache.Properties)
            {
                I_Property prop = entry.Value as I_Property;
                if (view.Any(x =>
                {
                    if (x["Selected"] is bool)
                    {
                        bool res = (bool)x["Selected"];
                        return res && x["id_guid"].ToString()==prop.GUIDProp;
                    }
                    else return false;
                } ))
                {
                    dict.Add(prop);
                }

            }
            return dict;
        }

        /// <summary>
        /// Clears the grid's cell selection before the underlying rows are rewritten. Rebind then
        /// redraws the check boxes from the table.
        /// </summary>
        private void ChangeCheckAllProperties(bool check)
        {
            flexProp.Select(-1, -1);

            IEnumerable<DataRowView> view = ((TableReport_NEW)PropDict).Table.DefaultView.Cast<DataRowView>();
            foreach (DataRowView item in view)
            {
                    item["Selected"] = check;
            }
            flexProp.Rebind();
        }

        /// <summary>
        /// Unlike GetSelectedProperties, this ignores the Selected column. Every cached property
        /// with a row in the default view is included, so rows hidden by a view filter are left
        /// out.
        /// </summary>
        private PropsDict GetAllProperties()
        {
            PropsDict dict = new PropsDict();
            IEnumerable<DataRowView> view = ((TableReport_NEW)PropDict).Table.DefaultView.Cast<DataRowView>();

            foreach (System.Collections.DictionaryEntry entry in DBCache.Properties)
            {
                I_Property prop = entry.Value as I_Property;
                if (view.Any(x =>
                {
                    return x["id_guid"].ToString() == prop.GUIDProp;
                } ))
                {                    
                    dict.Add(prop);
                }

            }
            return dict;
        }

        protected override void OnLoad(EventArgs e)
        {
            
            base.OnLoad(e);

            // Column setup and data binding run only at run time, not in the designer.
            if (!this.DesignMode)
            {
                flexProp.Cols["Name"].AllowEditing = false;
                

                PropDict.DataSource = DBCache.Properties;

                flexProp.Cols["selected"].Caption = "";

                // Runs after binding so that ProcessGridColor styles the rows just loaded.
                EnablePropertySelector();

                flexProp.Cols["Name"].AllowEditing = false;
                flexProp.Cols["Name"].Caption = LocalLRS.GetStr("strCaptionName");

            }
            
            
        }

        /// <summary>
        /// The header row, index 0, has its style removed. A data row gets the style named after
        /// the PROP_CLASS value of its smap_type column. Any exception, such as a missing style or
        /// a non-int value, is swallowed, and that row keeps its current style.
        /// </summary>
        private void ProcessGridColor(bool enabled)
        {
            flexProp.Cols["selected"].Width = 30;
           
            foreach (Row row in flexProp.Rows)
            {
                try
                {
                    if (enabled)
                    {
                        if (row.Index == 0)
                        {
                            row.Style = null;    
                        }
                        else
                        {
                            row.Style = flexProp.Styles[((PROP_CLASS)(short)((int)row["smap_type"])).ToString()];
                        }
                    }
                    else
                        row.Style = flexProp.Styles[DISABLED_STYLE];
                }
                catch (Exception)
                {
                }
                
            }
        }

        private void rb_CheckedChanged(object sender, EventArgs e)
        {
            EnableOVProperties();
            EnablePropertySelector();
            // The sender-and-Checked test reacts only to the radio that became checked, not to the
            // one being unchecked. The none and selected modes start with every row cleared, while
            // the all mode checks every row.
            if ((sender == rbDoNotMigrateFileProperties && rbDoNotMigrateFileProperties.Checked) ||
               (sender == rbMigrateSelectedFileProperties && rbMigrateSelectedFileProperties.Checked))
                    ChangeCheckAllProperties(false);
            else
                if (sender == rbMigrateAllFileProperties && rbMigrateAllFileProperties.Checked)
                    ChangeCheckAllProperties(true);
          
        }
     

        private void EnableOVProperties()
        {
            // Overwriting values only matters when some properties are migrated.
            cbOverwriteValuesOfFileProperties.Enabled = (rbMigrateSelectedFileProperties.Checked ||
                                                               rbMigrateAllFileProperties.Checked);
        }


        private void EnablePropertySelector()
        {
            bool enable = rbMigrateSelectedFileProperties.Checked;
            flexProp.AllowEditing = rbMigrateSelectedFileProperties.Checked;
            ProcessGridColor(enable);
        }

        private void SetInstructionText()
        {
            // Each "(.)" marker in the localized text becomes a line break followed by an indented
            // bullet.
            tbInstructions.Text = Common.Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", 
                "spfUC_InstructionsStep2", "#spfUC_InstructionsStep2"].Replace("(.)", "\r\n  • ");
        }

        protected override void Dispose(bool disposing)
        {
            // The designer container is disposed only on an explicit dispose, not from a
            // finalizer.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
       
    }
}
