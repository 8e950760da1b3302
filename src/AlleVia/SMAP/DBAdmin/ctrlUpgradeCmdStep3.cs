/*
 * Runs the upgrade on a worker task and shows its progress in a label, a progress bar and an error
 * list. Process subscribes to the Import events of a new UpgradeCommand and then starts the task.
 * The task adds any exception to the list and then posts ProcessFinished to the control's thread.
 * Abort only sets a flag, which is handed back each time Import raises AbortEnable.
 */
using System;
using System.Threading.Tasks;
using System.Windows.Forms;
using AlleVia.Common.UserInterfaces.Controls;
using AlleVia.SMAP.Utilities.UpgradeCommandN;

namespace AlleVia.SMAP.DBAdmin
{
	/// <summary>
	/// The last step of the upgrade wizard: runs UpgradeCommand.Process on a worker thread with the
	/// progress of its Import, lists the errors, stops on Abort and then raises ProcessFinished.
	/// </summary>
	public class ctrlUpgradeCmdStep3 : UserControl, IUpgradeCommandProcessStep
	{
		readonly UpgradeCommandContext Context;
		/// <summary>
		/// The flag is written on the UI thread and read on the worker thread, so it is volatile.
		/// </summary>
		volatile bool aborted;
		GroupBoxC gbStep3;
		Label lblItem;
		ProgressBar prgMain;
		ListBox lstErrors;

		public event EventHandler ProcessFinished;

		public ctrlUpgradeCmdStep3(UpgradeCommandContext context)
		{
			Context = context;
			gbStep3 = new GroupBoxC { Dock = DockStyle.Fill, Name = "gbStep3", Text = "#Step 3: Upgrade" };
			lblItem = new Label { Dock = DockStyle.Top, Height = 30, Name = "lblItem", AutoEllipsis = true };
			prgMain = new ProgressBar { Dock = DockStyle.Top, Height = 20, Name = "prgMain" };
			lstErrors = new ListBox { Dock = DockStyle.Fill, Name = "lstErrors", HorizontalScrollbar = true };
			gbStep3.Controls.Add(lstErrors);
			gbStep3.Controls.Add(prgMain);
			gbStep3.Controls.Add(lblItem);
			Controls.Add(gbStep3);
		}

		public void CollectData() { }

		public void Process()
		{
			var cmd = new UpgradeCommand();
			// A count of 0 still gives a range of 1, so the bar never gets an empty or negative
			// Maximum.
			cmd.Import.MainCountChange += count => Ui(() => { prgMain.Maximum = Math.Max(count, 1); prgMain.Value = 0; });
			// Setting Value above Maximum would throw. An index of 11 with Maximum 10 therefore
			// sets Value to 10.
			cmd.Import.MainItemChange += (item, index) => Ui(() => { lblItem.Text = item; prgMain.Value = Math.Min(index, prgMain.Maximum); });
			cmd.Import.ErrorOccurred += (file, message) => Ui(() => lstErrors.Items.Add(file + ": " + message));
			cmd.Import.AbortEnable += (ref bool abort) => abort = aborted;
			Task.Run(() =>
			{
				try { cmd.Process(Context); }
				catch (Exception e) { Ui(() => lstErrors.Items.Add(e.Message)); }
				Ui(() => ProcessFinished?.Invoke(this, EventArgs.Empty));
			});
		}

		public void Abort() { aborted = true; }

		/// <summary>Runs a UI update on the control's thread.</summary>
		void Ui(Action a)
		{
			// Updates that arrive after the control is disposed are dropped. BeginInvoke on a
			// disposed control would throw.
			if (IsDisposed) return;
			// From the worker thread the update is posted without waiting. On the UI thread it
			// runs at once.
			if (InvokeRequired) BeginInvoke(a); else a();
		}
	}
}
