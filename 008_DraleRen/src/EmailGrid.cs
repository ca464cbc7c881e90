using Obtaza.Windows.Forms;
using DevExpress.XtraEditors;
using System;
using System.Data;
using System.Windows.Forms;
using Xceed.Grid;
using Xceed.Grid.Editors;


namespace DraleRen
{
	class EmailGrid : XGridBase
	{
		#region Microsoft Generated

		#region Initialize

		private bool _resultDisplay;
		private EMails _emails;
		/// <summary>
		/// Sets EMail used/viewed within the grid
		/// </summary>
		public EMails Emails
		{
			get
			{
				return _emails;
			}
			set
			{
				_emails = value;
				// Rebinds the grid, so assigning a new list replaces the rows.
				DataSource = _emails;
			}
		}

		/// <summary>
		/// Initilizes the grid position, size and appearance as well as setting grid column styles and viewable groups.
		/// </summary>
		public void InitializeGrid(EMails emails)
		{
			_emails = emails;

			//Sets intial settings, grid title and initalized grid.
			InitializeGrid(emails, Email.FIELD_Subject);

			int ColIndex = 0;

			#region Set Grid Column Properties

			// The tick column is the only editable one; ColIndex++ sets display order as listed.
			ShowColumn(Email.FIELD_SendEmail, ColIndex++, "", 30).ReadOnly = false;
			ShowIconColumn(Email.FIELD_ResponseIcon, ColIndex++);
			ShowIconColumn(Email.FIELD_HasAttchmentsIcon, ColIndex++);
			// Hidden until ShowResponseColumn or ShowErrorColumn is called.
			ShowColumn(Email.FIELD_Response, ColIndex++, "Response", 120).Visible = false;
			ShowColumn(Email.FIELD_ErrorMesage, ColIndex++, "Error Message", 150).Visible = false;
			ShowColumn(Email.FIELD_To, ColIndex++, "To", 140);
			ShowColumn(Email.FIELD_CC, ColIndex++, "CC", 140);
			ShowColumn(Email.FIELD_Subject, ColIndex++, "Subject", 300);

			#endregion

			// Reads Emails, so _emails must be assigned before this runs.
			RefreshGrid(Emails, string.Empty, true);
			SubscribeToCellDoubleClickEvent(this.CurrentRow_DoubleClick);
		}

		private void CurrentRow_DoubleClick(object sender, EventArgs e)
		{
			try
			{
				// Double-clicks on the tick column never open the viewer.
				if (CurrentColumn.FieldName == Email.FIELD_SendEmail) return;

				CursorBusy();

				ManageEMailForm emailViewer = new ManageEMailForm();

				//The DataSource Object must be used to preserve data integrity. When the grid is Filtered the Emails object is disconnected from the underlying list.
				emailViewer.Initilize((Email)((Xceed.Grid.DataRow)CurrentRow).SourceObject, _resultDisplay, false);
				
				// Opened without the Send button, so it edits only; the refresh afterwards shows
				// its changes.
				emailViewer.ShowDialog();
				RefreshGrid(Emails, Email.FIELD_ID, true);
			}
			catch (Exception ex)
			{
				HandleError(ex);
			}
			finally
			{
				CursorDefault();
			}
		}
		
		#endregion Initialize

		#region Toolstrip
		public void ShowErrorColumn()
		{
			Columns[Email.FIELD_ErrorMesage].Visible = true;
		}
				public void ShowResponseColumn()
		{
			Columns[Email.FIELD_Response].Visible = true;
		}
		public void SelectAll()
		{
			foreach(Email oMail in Emails)
			{
				oMail.SendEmail = true;
			}
			// Email raises no change events, so the grid must be refreshed to show new tick
			// states.
			Refresh();
		}

		public void DeselectAll()
		{
			foreach (Email oMail in Emails)
			{
				oMail.SendEmail = false;
			}
			Refresh();
		}
		public void InvertSelection()
		{
			foreach (Email oMail in Emails)
			{
				oMail.SendEmail = !oMail.SendEmail;
			}
			Refresh();
		}
		#endregion

		#endregion Microsoft Generated
	}
}
