/*
 * Shows the first step of the upgrade: the delivery version and document count from an
 * UpgradeCommand query, plus the add, update and delete counts held in the shared
 * UpgradeCommandContext. Each radio button or checkbox change writes the chosen upgrade type and
 * the generated-parts choice into that context, then rereads the counts.
 */
using System;
using System.Windows.Forms;

using AlleVia.Common;

using AlleVia.SMAP.Utilities.UpgradeCommandN;

namespace AlleVia.SMAP.DBAdmin
{
    public partial class ctrlUpgradeCmdStep1 : UserControl, IUpgradeCommandStep
    {
        UpgradeCommandContext Context;
        UpgradeCommandContext.EUpgradeType UpgradeType;

        public ctrlUpgradeCmdStep1()
        {
            InitializeComponent();

            SetInstructionText();
        }

        public ctrlUpgradeCmdStep1(UpgradeCommandContext context)
            : this()
        {
            this.Context = context;

            UpgradeCommand cmd = new UpgradeCommand();

            try
            {
                // If either query or SetPartsCount throws, the exception is swallowed, and labels
                // not yet set keep their designer text.
                lblVersionValue.Text = cmd.GetQuickDBVersion();
                lblContentValue.Text = cmd.GetQuickDBDocumentCount().ToString();
                SetPartsCount();
            }
            catch (Exception)
            {
            }
        }

        void SetPartsCount()
        {
            lblNewPartsValue.Text = Context.AddCount.ToString();
            lblUpdatePartsValue.Text = Context.UpdateCount.ToString();
            lblDeletePartsValue.Text = Context.DeleteCount.ToString();
        }

        public void CollectData()
        {
            Context.UpgradeType = UpgradeType;
            // The checkbox asks NOT to update, so its value is inverted.
            Context.UpdateGeneratedParts = !cbDoNotUpdateGenerated.Checked;
        }

        void SetInstructionText()
        {
            // Each "(.)" marker becomes a line break plus an indented bullet, so "A(.)B" shows as
            // "A", then "  • B".
            tbInstructions.Text = Singleton<LRS>.Instance["AlleVia.SMAP.DBAdmin", "spfUC_InstructionsStep1", "#spfUC_InstructionsStep1"].Replace("(.)", "\r\n  • ");
        }

        void CheckBoxSwitched()
        {
            // Writes the selection into Context before the counts are read back from it.
            CollectData();
            SetPartsCount();
        }

        private void rbUpdate_CheckedChanged(object sender, EventArgs e)
        {
            UpgradeType = UpgradeCommandContext.EUpgradeType.Update;
            CheckBoxSwitched();
        }

        private void rbSynchronize_CheckedChanged(object sender, EventArgs e)
        {
            UpgradeType = UpgradeCommandContext.EUpgradeType.Synchronize;
            CheckBoxSwitched();
        }

        private void rbAddAndUpdate_CheckedChanged(object sender, EventArgs e)
        {
            UpgradeType = UpgradeCommandContext.EUpgradeType.AddUpdate;
            CheckBoxSwitched();
        }

        private void cbDoNotUpdateGenerated_CheckedChanged(object sender, EventArgs e)
        {
            CheckBoxSwitched();
        }
    }
}
