Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A Sage data folder written for each test: company "Acme Ltd" (user MANAGER / secret) with its ledgers, and a
''' listed company folder without SETUP.DTA.
''' </summary>
Public Class Company
    Public ReadOnly DataPath As String = Path.Combine(Path.GetTempPath(), "sage" & Guid.NewGuid().ToString("N"))
    Public ReadOnly CompanyPath As String = Path.Combine(DataPath, "ACCDATA")

    Public Sub New()
        Directory.CreateDirectory(CompanyPath)
        Directory.CreateDirectory(Path.Combine(DataPath, "BROKEN"))
        File.WriteAllLines(Path.Combine(DataPath, "COMPANY"), {"ACCDATA", "BROKEN"})
        File.WriteAllText(Path.Combine(CompanyPath, "SETUP.DTA"), "Acme Ltd")
        WriteTable("Users", "USER_NAME|PASSWORD", "MANAGER|secret")
        WriteTable("BankRecord", "ACCOUNT_REF|NAME", "1200|Current", "1210|Deposit")
        WriteTable("NominalRecord", "ACCOUNT_REF|NAME", "1100|Debtors Control", "4000|Sales", "5000|Purchases", "7500|Stationery")
        WriteTable("DepartmentData", "NUMBER|DEPT_REF|NAME", "0|0|Default", "1|1|North")
        WriteTable("ControlData", "T0_RATE|T0_INUSE|T0_DESCRIPTION|T1_RATE|T1_INUSE|T1_DESCRIPTION|T2_RATE|T2_INUSE|T2_DESCRIPTION|T9_RATE|T9_INUSE|T9_DESCRIPTION|DEBTORS_CONTROL",
          "0|True|Zero|20|True|Standard|5|False|Reduced|0|True|Outside scope|1")
        WriteTable("CurrencyData", "CODE|EXCHANGE_RATE", "GBP|1", "EUR|1.15")
        WriteTable("SalesRecord", "ACCOUNT_REF|NAME|ADDRESS_1|ADDRESS_2|ADDRESS_3|ADDRESS_4|ADDRESS_5|TELEPHONE|CONTACT_NAME|DEF_TAX_CODE|CURRENCY|PRICE_LIST_REF",
          "A001|Alpha Stores|1 High St|||Leeds|LS1|0113|Ann|1|0|TRADE", "B002|Beta Shop||||||||1|0|")
        WriteTable("PurchaseRecord", "ACCOUNT_REF|NAME|CURRENCY", "S001|Paper Co|0")
        WriteTable("StockRecord", "STOCK_CODE|DESCRIPTION|NOMINAL_CODE|DEPT_NUMBER|TAX_CODE|SALES_PRICE", "WIDGET|Widget|4000|1|1|10")
        WriteTable("PriceRecord", "PRICING_REF|STOCK_CODE|STORED_PRICE", "TRADE|WIDGET|8.5")
        WriteTable("SalesDeliveryRecord", "ACCOUNT_REF|ADDRESS_REF|DESCRIPTION", "A001|1|Warehouse", "B002|1|Shop", "A001|2|Office")
        MySage.SageApplication = New SageApplication()
        MySage.SageApplication.Connect("manager", "secret", CompanyPath)
    End Sub

    Public Sub WriteTable(ByVal table As String, ParamArray lines() As String)
        File.WriteAllLines(Path.Combine(CompanyPath, table & ".tsv"), Array.ConvertAll(lines, Function(l) l.Replace("|", vbTab)))
    End Sub

    ''' <summary>The records of one file of the company, by field name.</summary>
    Public Function Rows(ByVal table As String) As List(Of Dictionary(Of String, String))
        Dim result As New List(Of Dictionary(Of String, String))
        Dim f As String = Path.Combine(CompanyPath, table & ".tsv")
        If Not File.Exists(f) Then Return result
        Dim lines() As String = File.ReadAllLines(f)
        Dim cols() As String = lines(0).Split(CChar(vbTab))
        For Each l As String In lines.Skip(1)
            Dim v() As String = l.Split(CChar(vbTab))
            result.Add(Enumerable.Range(0, cols.Length).ToDictionary(Function(i) cols(i), Function(i) v(i)))
        Next
        Return result
    End Function
End Class
