Imports Obtaza.Data.Core
Imports System.Data.SqlClient

Namespace Windows.Forms
''' <summary>
''' Builds a SQL WHERE clause and an ORDER BY clause from the fields in QueryFields, one condition
''' or sort key at a time, and keeps a readable version of each beside the SQL text. Choosing a
''' field, an operator and a value, then leaving a value box, appends a copy of the field to
''' _oSelectedFields; RefreshCriteria then rebuilds both filter texts from that list. The AND and OR
''' buttons write the joining word onto the last entry and reopen entry, so conditions alternate
''' with joins. Sort keys take the same path through _oOrderFields and RefreshSortClause.
''' QueryFields must be assigned before the form loads, and InitializeForm must run before a Boolean
''' field is chosen.
''' </summary>
Public Class QueryBuilder

#Region " Declarations "

    Public Event ValueItemsRequired(ByVal sender As Object, ByVal e As QueryFieldSelectedEventArgs)
    ''' <summary>
    ''' SQL text built from FieldName and FormattedValue; txtWhereClause holds the same filter built
    ''' from DisplayName and the typed text. Both are rebuilt together by RefreshCriteria.
    ''' </summary>
    Private _whereClause As String = String.Empty
    Private _orderClause As String = String.Empty
    ''' <summary>
    ''' Set only when OK is clicked; false when no condition was entered.
    ''' </summary>
    Private _hasFilter As Boolean = False
    ''' <summary>
    ''' Ordered copies of QueryField, each carrying its operator, values and the FilterCondition
    ''' that joins it to the next entry.
    ''' </summary>
    Private _oSelectedFields As New ArrayList
    ''' <summary>
    ''' Ordered copies of QueryField for the sort clause, each with its SortType set.
    ''' </summary>
    Private _oOrderFields As New ArrayList
    Private _fields As QueryFieldsCollection
    ''' <summary>
    ''' Fixed choices for Boolean fields, mapping "True" to key "1" and "False" to key "0".
    ''' </summary>
    Private _booleanValueItems As DataValueItemsCollection

#End Region

#Region " Properties "

    ''' <summary>
    ''' This is the collection of Available Fields 
    ''' </summary>
    Public Property QueryFields() As QueryFieldsCollection
        Get
            Return _fields
        End Get
        Set(ByVal value As QueryFieldsCollection)
            _fields = value
        End Set
    End Property

    ''' <summary>
    ''' Empty until a condition is entered; after OK with no conditions it is "WHERE 1=1".
    ''' </summary>
    Public ReadOnly Property WhereClause() As String
        Get
            Return _whereClause
        End Get
    End Property

    Public ReadOnly Property HasFilter() As Boolean
        Get
            Return _hasFilter
        End Get
    End Property

    Public ReadOnly Property OrderClause() As String
        Get
            Return _orderClause
        End Get
    End Property

    ''' <summary>
    ''' Readable form of the filter, built from display names and the values as typed.
    ''' </summary>
    Public ReadOnly Property DisplayCriteria() As String
        Get
            Return txtWhereClause.Text
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Runs the base overload and then builds the Boolean choice list used by
    ''' cboFields_SelectedIndexChanged.
    ''' </summary>
    Public Overloads Sub InitializeForm()
        Me.InitializeForm(True)
        Me.FormMode = FormDisplayMode.View
        _booleanValueItems = New DataValueItemsCollection
        _booleanValueItems.Add(New DataValueItem("True", "1", True))
        _booleanValueItems.Add(New DataValueItem("False", "0"))
    End Sub

    ''' <summary>
    ''' Returns a new collection on each call, holding the conditions in the order they were added.
    ''' </summary>
    Public ReadOnly Property SelectedQueryFields() As QueryFieldsCollection
        Get
            Dim oColl As New QueryFieldsCollection
            If _oSelectedFields.Count > 0 Then
                For Each fld As QueryField In _oSelectedFields
                    oColl.Add(fld)
                Next
            End If
            Return oColl
        End Get
    End Property

    ''' <summary>
    ''' Binds every combo box from _fields and fixed lists, so QueryFields must already be set when
    ''' the form loads.
    ''' </summary>
    Private Sub QueryBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        Try
            PopulateFieldsCombo()
            PopulateOperatorCombo()
            PopulateOrderCombo()
            PopulateSortTypeCombo()
            cboFields.Focus()
            ' These buttons act on the last entry of a list, so they stay disabled until a
            ' condition or sort key exists.
            btnAND.Enabled = False
            btnOR.Enabled = False
            btnANDOrderClause.Enabled = False
        Catch ex As ApplicationException
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Binds a separate collection of copies so cboOrderFields keeps its own position; two controls
    ''' bound to the same list would share one selection with cboFields.
    ''' </summary>
    Private Sub PopulateOrderCombo()
        Dim oColl As New QueryFieldsCollection

        For Each fld As QueryField In _fields
            oColl.Add(fld.Copy())
        Next

        ' Clearing DataSource first makes the new binding take effect even when the same list is
        ' assigned again.
        cboOrderFields.DataSource = Nothing
        cboOrderFields.DataSource = oColl
        cboOrderFields.DisplayMember = "DisplayName"
        cboOrderFields.ValueMember = "FieldName"
        cboOrderFields.SelectedIndex = -1
    End Sub

    Private Sub PopulateSortTypeCombo()
        Dim oTypes As New QueryFieldsCollection
        ' QueryField is reused as a key/label pair here: FieldName is the SQL keyword that ends up
        ' in SortType, DisplayName is the label shown.
        oTypes.Add(New QueryField("ASC", "ASCENDING", GetType(System.String)))
        oTypes.Add(New QueryField("DESC", "DESCENDING", GetType(System.String)))

        cboSortType.DataSource = oTypes
        cboSortType.DisplayMember = "DisplayName"
        cboSortType.ValueMember = "FieldName"
        cboSortType.SelectedIndex = -1
    End Sub

    Private Sub PopulateFieldsCombo()
        cboFields.DataSource = Nothing
        cboFields.DataSource = _fields
        cboFields.DisplayMember = "DisplayName"
        cboFields.ValueMember = "FieldName"
        cboFields.SelectedIndex = -1
    End Sub

    Private Sub PopulateOperatorCombo()
        Dim oColl As New QueryFieldsCollection
        ' Each FieldName is written into the SQL as it stands; choosing BETWEEN shows the second
        ' value box.
        oColl.Add(New QueryField("=", "=", GetType(System.String)))
        oColl.Add(New QueryField("<", "<", GetType(System.String)))
        oColl.Add(New QueryField("<=", "<=", GetType(System.String)))
        oColl.Add(New QueryField(">", ">", GetType(System.String)))
        oColl.Add(New QueryField(">=", ">=", GetType(System.String)))
        oColl.Add(New QueryField("<>", "<>", GetType(System.String)))
        oColl.Add(New QueryField("LIKE", "LIKE", GetType(System.String)))
        oColl.Add(New QueryField("BETWEEN", "BETWEEN", GetType(System.String)))

        'Clear the items
        cboOperator.Items.Clear()
        'Set the datasource
        cboOperator.DataSource = oColl
        cboOperator.DisplayMember = "DisplayName"
        cboOperator.ValueMember = "FieldName"
        ' Preselects "=" so an operator is already chosen when a field is picked.
        cboOperator.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Reconfigures the value boxes for the chosen field: Boolean fields get the fixed True/False
    ''' list, fields with value items get a list read from the database, and all others accept free
    ''' text.
    ''' </summary>
    Private Sub cboFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFields.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Try
            'Reset the populated combo box 
            cboValue1.DataSource = Nothing
            cboValue2.DataSource = Nothing
            cboValue1.DropDownStyle = ComboBoxStyle.DropDown

            'Get the selected QueryField Object
            Dim selectedQueryField As QueryField = CType(cboFields.SelectedItem, QueryField)
            ' ResetSelection sets the index to -1, which raises this event with no item; the value
            ' boxes are cleared before returning.
            If selectedQueryField Is Nothing Then Return
            If selectedQueryField.DataType Is GetType(Boolean) Then
                cboValue1.DataSource = _booleanValueItems
                cboValue1.DisplayMember = "ItemText"
                cboValue1.ValueMember = "ItemKey"
                cboValue1.SelectedValue = _booleanValueItems(0).ItemKey
                ' DropDownList blocks free text, so the value always comes from the list.
                cboValue1.DropDownStyle = ComboBoxStyle.DropDownList
                Return
            End If

            If selectedQueryField.HasValueItems Then
                cboValue1.DropDownStyle = ComboBoxStyle.DropDownList
                cboValue1.DataSource = GetValueItems(selectedQueryField)
                cboValue1.DisplayMember = "ItemText"
                cboValue1.ValueMember = "ItemKey"
            End If
        Catch ex As ApplicationException
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs the field's ValueItemSql and expects the result to have ItemText and ItemKey columns;
    ''' one item is built per row, and a result with no rows gives an empty collection.
    ''' </summary>
    Private Function GetValueItems(ByVal field As QueryField) As DataValueItemsCollection
        Dim oValueItems As DataValueItemsCollection = New DataValueItemsCollection
        Dim cn As New SqlConnection(Application.DataServer.ConnectionString)

        cn.Open()
        Dim cmd As New SqlCommand
        cmd.CommandText = field.ValueItemSql
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        ' CloseConnection makes reader.Close also close the connection opened above.
        Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If reader.HasRows Then
            Do While reader.Read()
                oValueItems.Add(New DataValueItem(CType(reader.Item("ItemText"), String), reader.Item("ItemKey")))
            Loop
        End If
        reader.Close()
        Return oValueItems
    End Function

    Private Sub cboOperator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOperator.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim selectedOperator As QueryField = CType(cboOperator.SelectedItem, QueryField)
            If selectedOperator Is Nothing Then Return
            panelBetween.Visible = False
            ' Only BETWEEN needs a second value, so the panel holding cboValue2 is shown just for
            ' it.
            If selectedOperator.FieldName = "BETWEEN" Then
                panelBetween.Visible = True
            End If
        Catch ex As ApplicationException
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clears the clauses before closing, so a caller reading WhereClause or OrderClause after
        ' Cancel gets empty strings.
        btnClear_Click(btnClear, e)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        _whereClause = String.Empty
        _orderClause = String.Empty
        ' New lists rather than clearing the old ones, so collections already returned by
        ' SelectedQueryFields keep their contents.
        _oOrderFields = New ArrayList
        _oSelectedFields = New ArrayList
        txtOrder.Text = String.Empty
        txtWhereClause.Text = String.Empty
        ResetSelection()
        ResetSortSelection()
        EnableDisableSortCriteria(True)
        EnableDisableCriteria(True)
        cboFields.Focus()
    End Sub

    Private Sub ResetSelection()
        cboFields.Focus()
        ' Raises cboFields_SelectedIndexChanged with no item, which clears the value boxes.
        cboFields.SelectedIndex = -1
        cboOperator.SelectedIndex = -1
        cboValue1.DataSource = Nothing
        cboValue2.DataSource = Nothing
        cboValue1.Text = ""
        cboValue2.Text = ""
    End Sub

    Private Sub ResetSortSelection()
        cboOrderFields.Focus()
        cboOrderFields.SelectedIndex = -1
        cboSortType.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Rebuilds both filter texts from scratch. The word joining two entries is taken from the
    ''' earlier entry's FilterCondition. Example: "Age &gt; 30" marked AND, then "Name LIKE 'A%'"
    ''' gives "WHERE (Age &gt; 30) AND (Name LIKE 'A%')". An entry with a second value uses the
    ''' two-value form, e.g. "(Qty BETWEEN 1 AND 5)".
    ''' </summary>
    Private Sub RefreshCriteria()
        txtWhereClause.Text = String.Empty
        _whereClause = String.Empty
        Dim iCount As Integer = 0
        Dim sLogicalOperator As String = String.Empty
        For Each qf As QueryField In _oSelectedFields
            If iCount = 0 Then    'first one
                ' An empty second value means a single-value condition; only cboValue2_Validated
                ' sets a second value.
                If qf.SecondValue.ToString() = String.Empty Then
                    txtWhereClause.Text = String.Format("({0} {1} {2})", qf.DisplayName, qf.SelectedOperator, qf.FirstValue.ToString)
                    _whereClause = String.Format("WHERE ({0} {1} {2})", qf.FieldName, qf.SelectedOperator, qf.FirstValue.FormattedValue)
                Else
                    ' The readable form puts the two values in an extra pair of brackets; the SQL
                    ' form does not.
                    txtWhereClause.Text = String.Format("({0} {1} ({2} AND {3}))", qf.DisplayName, qf.SelectedOperator, qf.FirstValue.ToString, qf.SecondValue.ToString)
                    _whereClause = String.Format("WHERE ({0} {1} {2} AND {3})", qf.FieldName, qf.SelectedOperator, qf.FirstValue.FormattedValue, qf.SecondValue.FormattedValue)
                End If
                sLogicalOperator = qf.FilterCondition
            Else  'In between from second item 
                If qf.SecondValue.ToString() = String.Empty Then
                    txtWhereClause.Text = String.Format("{0} {1} ({2} {3} {4})", txtWhereClause.Text, sLogicalOperator, qf.DisplayName, qf.SelectedOperator, qf.FirstValue.ToString)
                    _whereClause = String.Format("{0} {1} ({2} {3} {4})", _whereClause, sLogicalOperator, qf.FieldName, qf.SelectedOperator, qf.FirstValue.FormattedValue)
                Else
                    txtWhereClause.Text = String.Format("{0} {1} ({2} {3} ({4} AND {5}))", txtWhereClause.Text, sLogicalOperator, qf.DisplayName, qf.SelectedOperator, qf.FirstValue.ToString, qf.SecondValue.ToString)
                    _whereClause = String.Format("{0} {1} ({2} {3} {4} AND {5})", _whereClause, sLogicalOperator, qf.FieldName, qf.SelectedOperator, qf.FirstValue.FormattedValue, qf.SecondValue.FormattedValue)
                End If
                sLogicalOperator = qf.FilterCondition
            End If
            iCount += 1
        Next
        ' Locks entry after each added condition until AND or OR is clicked, so every entry except
        ' the last has a join word.
        EnableDisableCriteria(False)

    End Sub

    ''' <summary>
    ''' Rebuilds the sort texts from _oOrderFields, joining keys with commas. Example: Name ASC then
    ''' Age DESC gives "ORDER BY Name ASC,Age DESC".
    ''' </summary>
    Private Sub RefreshSortClause()
        txtOrder.Text = String.Empty
        _orderClause = String.Empty
        Dim iCount As Integer = 0
        For Each qf As QueryField In _oOrderFields
            If iCount = 0 Then  'first one
                txtOrder.Text = String.Format("({0} {1})", qf.DisplayName, qf.SortType)
                _orderClause = String.Format("ORDER BY {0} {1}", qf.FieldName, qf.SortType)
            Else
                txtOrder.Text = String.Format("{0},({1} {2})", txtOrder.Text, qf.DisplayName, qf.SortType)
                _orderClause = String.Format("{0},{1} {2}", _orderClause, qf.FieldName, qf.SortType)
            End If
            iCount += 1
        Next
        EnableDisableSortCriteria(False)
    End Sub

    ''' <summary>
    ''' Returns the chosen list item's key as a SQL literal: wrapped in single quotes for String
    ''' fields and returned as it is for other types.
    ''' </summary>
    Private Function GetValueItemKey(ByVal field As QueryField, ByVal valueCombo As ComboBox) As Object
        Dim selectedQueryfield As QueryField = CType(cboFields.SelectedItem, QueryField)
        Dim selectedDataValueItem As DataValueItem = CType(valueCombo.SelectedItem, DataValueItem)

        'Get Corresponding ItemKey from selectedDataValueItem (comboboxItem)
        If field.DataType Is GetType(System.String) Then
            If field.SelectedOperator = "LIKE" Then
                Return String.Format("'{0}'", selectedDataValueItem.ItemKey)
            Else
                Return String.Format("'{0}'", selectedDataValueItem.ItemKey)
            End If
        Else
            Return selectedDataValueItem.ItemKey
        End If


    End Function

    ''' <summary>
    ''' Turns the text or item in a value box into the SQL literal stored as FormattedValue. Field
    ''' types are tested in order, so a String field with value items uses the item key, not the
    ''' typed text.
    ''' </summary>
    Private Function TranslateFieldValue(ByVal field As QueryField, ByVal valueCombo As ComboBox) As Object

        ' Boolean fields give "1" or "0" from the fixed list.
        If field.DataType Is GetType(Boolean) Then Return CType(valueCombo.SelectedItem, DataValueItem).ItemKey


        If field.HasValueItems Then
            Return GetValueItemKey(field, valueCombo)
        ElseIf field.DataType Is GetType(System.String) Then
            If field.SelectedOperator = "LIKE" Then
                ' Doubling embedded quotes keeps the literal intact: O'Brien becomes 'O''Brien'.
                Return String.Format("'{0}'", valueCombo.Text.Replace("'", "''"))
            Else
                Return String.Format("'{0}'", valueCombo.Text.Replace("'", "''"))
            End If
        ElseIf field.DataType Is GetType(DateTime) Then
            ' Parses the text with the current culture and writes it back as year-month-day with
            ' dashes, so the SQL literal does not depend on the culture. Text that does not parse
            ' throws, and the Validated handlers show the message.
            Dim theDate As DateTime = DateTime.Parse(valueCombo.Text)
            Return String.Format("'{0}'", theDate.ToString("yyyy-MM-dd"))
        Else
            ' Numeric text is used unquoted; any other text is quoted and escaped like a string.
            If IsNumeric(valueCombo.Text) Then Return valueCombo.Text
            Return String.Format("'{0}'", valueCombo.Text.Replace("'", "''"))
        End If
    End Function

    ''' <summary>
    ''' Entry controls and the AND/OR buttons are always in opposite states.
    ''' </summary>
    Private Sub EnableDisableCriteria(ByVal enable As Boolean)
        cboFields.Enabled = enable
        cboOperator.Enabled = enable
        cboValue1.Enabled = enable
        cboValue2.Enabled = enable
        btnAND.Enabled = Not enable
        btnOR.Enabled = Not enable
        btnAND.Focus()
    End Sub

    Private Sub EnableDisableSortCriteria(ByVal enable As Boolean)
        cboSortType.Enabled = enable
        cboOrderFields.Enabled = enable
        btnANDOrderClause.Enabled = Not enable
        btnANDOrderClause.Focus()
    End Sub

    Private Sub btnAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAND.Click
        ' Writes the join word onto the last condition; RefreshCriteria reads it when the next
        ' condition is added.
        Dim qf As QueryField = CType(_oSelectedFields(_oSelectedFields.Count - 1), QueryField)
        qf.FilterCondition = "AND"
        EnableDisableCriteria(True)
        ResetSelection()
    End Sub

    Private Sub btnOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOR.Click
        Dim qf As QueryField = CType(_oSelectedFields(_oSelectedFields.Count - 1), QueryField)
        qf.FilterCondition = "OR"
        EnableDisableCriteria(True)
        ResetSelection()
    End Sub

    ''' <summary>
    ''' Adds a single-value condition when focus leaves cboValue1 with text in it. BETWEEN is
    ''' skipped here because it needs both values, which cboValue2_Validated collects.
    ''' </summary>
    Private Sub cboValue1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboValue1.Validated
        Try
            Dim selectedQueryfield As QueryField = CType(cboFields.SelectedItem, QueryField)
            If selectedQueryfield Is Nothing Then Return
            Dim selectedOperator As QueryField = CType(cboOperator.SelectedItem, QueryField)
            If selectedOperator.FieldName = "BETWEEN" Then Return
            If cboValue1.Text.Trim() = String.Empty Then Return
            ' Copies the field so the same field can appear in several conditions with different
            ' operators and values.
            Dim qfToAdd As QueryField = selectedQueryfield.Copy
            qfToAdd.SelectedOperator = selectedOperator.FieldName
            qfToAdd.FirstValue.ValueAsText = cboValue1.Text
            qfToAdd.FirstValue.FormattedValue = TranslateFieldValue(selectedQueryfield, cboValue1)
            _oSelectedFields.Add(qfToAdd)
            RefreshCriteria()
            ResetSelection()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Adds a BETWEEN condition when focus leaves cboValue2, reading the first value from cboValue1
    ''' at that moment and translating both values.
    ''' </summary>
    Private Sub cboValue2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboValue2.Validated
        Try
            Dim selectedQueryfield As QueryField = CType(cboFields.SelectedItem, QueryField)
            If selectedQueryfield Is Nothing Then Return
            Dim selectedOperator As QueryField = CType(cboOperator.SelectedItem, QueryField)
            If cboValue2.Text.Trim() = String.Empty Then Return
            Dim qfToAdd As QueryField = selectedQueryfield.Copy
            qfToAdd.SelectedOperator = selectedOperator.FieldName
            qfToAdd.FirstValue.ValueAsText = cboValue1.Text
            qfToAdd.FirstValue.FormattedValue = TranslateFieldValue(selectedQueryfield, cboValue1)
            qfToAdd.SecondValue.ValueAsText = cboValue2.Text
            qfToAdd.SecondValue.FormattedValue = TranslateFieldValue(selectedQueryfield, cboValue2)
            'After selecting criteria at first time
            _oSelectedFields.Add(qfToAdd)
            RefreshCriteria()
            ResetSelection()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' An empty filter becomes "WHERE 1=1", which every row satisfies, so the clause is still valid
    ''' SQL; HasFilter then reports false.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            _hasFilter = True
            If _whereClause.Trim() = String.Empty Then 'no filtering specified
                _whereClause = "WHERE 1=1"
                _hasFilter = False
            End If
            CursorBusy()

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Reopens sort entry for another key; keys are always joined with a comma, so no join word is
    ''' stored.
    ''' </summary>
    Private Sub btnANDOrderClause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnANDOrderClause.Click
        EnableDisableSortCriteria(True)
        ResetSortSelection()
    End Sub

    ''' <summary>
    ''' Adds a sort key when focus leaves cboSortType; SortType is the chosen item's FieldName,
    ''' "ASC" or "DESC".
    ''' </summary>
    Private Sub cboSortType_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSortType.Validated
        Try
            Dim selectedQueryfield As QueryField = CType(cboOrderFields.SelectedItem, QueryField)
            If selectedQueryfield Is Nothing Then Return
            Dim qfToAdd As QueryField = selectedQueryfield.Copy
            qfToAdd.SortType = CType(cboSortType.SelectedValue, String)
            _oOrderFields.Add(qfToAdd)
            RefreshSortClause()
            ResetSortSelection()
        Catch ex As Exception
            Throw ex
        Finally

        End Try

    End Sub

#End Region

End Class
End Namespace
