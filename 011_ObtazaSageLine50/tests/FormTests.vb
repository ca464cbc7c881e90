Imports Xunit

''' <summary>Screens and pickers; run under xvfb-run.</summary>
Public Class FormTests

    ' The company list shows the companies of the data folder (not one whose SETUP.DTA cannot be opened), and the
    ' login form connects with the name and password typed in.
    <Fact>
    Public Sub CompanyListAndLoginForm()
        Dim c As New Company
        Using f As New SageCompanyForm
            f.InitializeForm(c.DataPath)
            Dim list As ListView = DirectCast(f.Controls.Find("lstCompany", True)(0), ListView)
            Assert.Equal("Acme Ltd", list.Items.Cast(Of ListViewItem).Single().Text)
            Assert.True(list.Items(0).Selected)
        End Using
        Using login As New SageLoginForm
            login.InitializeForm(MySage.SageApplication, c.CompanyPath)
            login.Show()
            login.Controls.Find("txtUserName", True)(0).Text = "manager"
            login.Controls.Find("txtPassword", True)(0).Text = "secret"
            DirectCast(login.Controls.Find("btnOk", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, login.DialogResult)
        End Using
        Assert.Equal("MANAGER", MySage.SageApplication.SageUserName)
    End Sub

    ' The code pickers list what the company holds.
    <Fact>
    Public Sub PickersListTheCompanyCodes()
        Dim c As New Company
        Using f As New Form
            Dim delivery As New Controls.DeliveryAddressComboBox
            Dim tax As New Controls.TaxCodeComboBox
            Dim nominal As New Controls.NominalCodeComboBox
            f.Controls.AddRange({delivery, tax, nominal})
            f.Show()
            delivery.DataBind("A001")
            delivery.SelectDeliveryAddress(2)
            Assert.Equal({"1 - Warehouse", "2 - Office"}, delivery.Items.Cast(Of String))
            Assert.Equal(2, delivery.AddressRef)
            tax.DataBind()
            tax.SelectedTaxCode = "T1"
            Assert.Equal(20D, tax.SelectedTaxRate)
            nominal.DataBind()
            Assert.Equal(String.Empty, nominal.NominalCode)
        End Using
    End Sub
End Class
