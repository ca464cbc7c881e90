' Lets the user edit per-field display settings for a chosen table. On load, the combo box is
' filled with table names, and selecting one loads that table's FieldSettings into BindingSource1,
' which feeds the grid. When a grid row finishes editing, the current FieldSetting's Update is
' called. InitializeForm must run to set up the grid columns and attach the edit handler.
Namespace Windows.Forms
Public Class ManageFieldSettingForm
    Inherits BaseForm

    Public Overloads Sub InitializeForm()
        InitializeForm(True)
        InitalizeGridControl()
    End Sub

    Private Sub ManageFieldSettingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'populate the tables into combo box
            Dim oFieldSetting As New FieldSettings
            Dim tablenames As DataTable = oFieldSetting.GetTableNames

            For Each tRow As DataRow In tablenames.Rows
                cboCatalogs.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(tRow(0).ToString, tRow(0).ToString, 0))
            Next

            ' Selecting the first table raises SelectedIndexChanged, so the grid is filled with
            ' that table's settings.
            cboCatalogs.SelectedIndex = 0
        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

    Private Sub InitalizeGridControl()
        With xgrid
            .HideAllColumns()
            .ApplyVisualStyleSheet3()
            ' FieldName cannot be edited, so only the label, width and position are changed
            ' through the grid.
            .ShowColumn("FieldName", 0, "FieldName", 120).ReadOnly = True
            .ShowColumn("UserLabel", 1, "Text", 120)
            .ShowColumn("PreferredWidth", 2, "Width", 80)
            .ShowColumn("VisibleIndex", 3, "Position", 80)
            ' Each call adds another handler, so calling InitializeForm twice would call Update
            ' twice per edit.
            AddHandler dataRowTemplate1.EndingEdit, New System.ComponentModel.CancelEventHandler(AddressOf xgrid_EndingEdit)
        End With
    End Sub

    Private Sub xgrid_EndingEdit(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' This is the row being edited, because BindingSource1 is the grid's data source.
            Dim oFieldSetting As FieldSetting = BindingSource1.Current
            oFieldSetting.Update()

        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

    Private Sub cboCatalogs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCatalogs.SelectedIndexChanged
        Try
            If cboCatalogs.SelectedItem Is Nothing Then Return
            Dim item As DevExpress.XtraEditors.Controls.ComboBoxItem = cboCatalogs.SelectedItem
            Dim oFieldSetting As New FieldSettings
            oFieldSetting.Load(item.Value)
            ' Replacing the data source discards the previous table's rows.
            BindingSource1.DataSource = oFieldSetting
        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

End Class
End Namespace
