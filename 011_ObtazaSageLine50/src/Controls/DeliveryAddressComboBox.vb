' Lists one customer's delivery addresses in a combo box with suggest-and-append autocompletion
' over its own items. Each item's text is "ADDRESS_REF - DESCRIPTION". AddressRef and
' SelectDeliveryAddress recover the numeric reference from the text before the first hyphen.
Imports SageDataObject220

Namespace Controls
    Public Class DeliveryAddressComboBox
        Inherits ComboBox
        Public Sub New()
            Me.DropDownStyle = ComboBoxStyle.DropDown
            Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.AutoCompleteSource = AutoCompleteSource.ListItems
        End Sub
        Public ReadOnly Property AddressRef() As Integer
            Get
                If Me.Text = String.Empty Then Return -1
                Try
                    ' "12 - Main" splits into "12 " and " Main", and CInt("12 ") gives 12. Text
                    ' that does not begin with a number falls into the catch and yields -1.
                    Dim tmp() As String = Me.Text.Split(New Char() {"-"c})
                    Return CInt(tmp(0))
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Items are appended to whatever the list already holds. Every delivery record is scanned
        ''' and only those with a matching account reference are kept.
        ''' </summary>
        Public Sub DataBind(ByVal accountRef As String)
            Me.DropDownStyle = ComboBoxStyle.DropDown
            Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.AutoCompleteSource = AutoCompleteSource.ListItems

            Dim DelRecord As SalesDeliveryRecord = MySage.SageApplication.RunningInstance.CreateObject("SalesDeliveryRecord")
            DelRecord.MoveFirst()
            Dim str As String
            For i As Integer = 1 To DelRecord.Count
                If DelRecord.Fields.Item("ACCOUNT_REF").Value = accountRef Then
                    str = String.Format("{0} - {1}", DelRecord.Fields.Item("ADDRESS_REF").Value, DelRecord.Fields.Item("DESCRIPTION").Value)
                    Me.Items.Add(str)
                End If
                DelRecord.MoveNext()
            Next
        End Sub
        Public Sub SelectDeliveryAddress(ByVal delAddressRef As Integer)
            For i As Integer = 0 To Me.Items.Count - 1
                Dim delTmp As String() = Me.Items.Item(i).ToString().Split(New Char() {"-"c})
                ' Uses the same prefix parse as AddressRef. If no item matches, the current
                ' selection is left as it was.
                Dim delRef As Integer = CInt(delTmp(0))
                If delRef = delAddressRef Then
                    Me.SelectedIndex = i
                    Exit For
                End If
            Next
        End Sub
    End Class
End Namespace
