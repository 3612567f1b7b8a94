' Edits the program-wide settings held by SettingManager. On load, the four lookup combo boxes are
' filled from the form's data context, and then each control is set from the current setting
' values. Save copies the control values back into those settings, writes them through
' Setting.SaveSettingsToDatabase and closes the form. Closing applies whatever Language holds at
' that moment: after Save that is the newly chosen language, and after Close it is the previously
' stored one.
Imports DatabaseLib.DatabaseDataContext
Imports DatabaseLib
Imports ControlLib.ComboBoxController
Imports CommonLib
Imports CommonLib.SettingManager
Imports TranslationLib.cLanguage


''' <summary>
''' Settings of the program
''' </summary>
''' <remarks></remarks>
Public Class fSettings
  Inherits Base.fBaseForm


  ''' <summary>
  ''' Gets or sets the data context
  ''' </summary>
  Public Property DataContext() As System.Data.Linq.DataContext
    Get
      Return m_oDataContext
    End Get
    Set(ByVal value As System.Data.Linq.DataContext)
      m_oDataContext = value
    End Set
  End Property
  Private m_oDataContext As System.Data.Linq.DataContext
  
  ''' <summary>
  ''' Creates new INSTANCE
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New(ByVal oDataContext As DatabaseDataContext)
    InitializeComponent()
    ' The constructor takes a DatabaseDataContext, so the CType in btnSave_Click succeeds unless
    ' DataContext is later set to another DataContext type.
    Me.DataContext = oDataContext
  End Sub

  ''' <summary>
  ''' Runs for both Save and Close, because both end in Me.Close.
  ''' </summary>
  Private Sub fSettings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    'Changes language to the original setting
    ChangeLanguage(Conversions.ConvInt(Language, 0))
  End Sub

  Private Sub fSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The combo boxes need their data sources before LoadSettings assigns SelectedValue to them,
    ' so this order matters.
    SetInvoiceMethodComboBox(comInvoiceMethod, Me.DataContext)
    SetPaymentTermComboBox(comPaymentTerm, Me.DataContext)
    SetDeliveryMethodComboBox(comDeliveryMethod, Me.DataContext)
    SetDeliveryTermComboBox(comDeliveryTerm, Me.DataContext)
    LoadSettings()

  End Sub

  'Load and initialize settings
  Public Sub LoadSettings()

    'read settings from database
    If Not HasSettings() Then
      ' When no settings are loaded yet, they are read through a separate context from
      ' GetDatacontext(""), not through the form's DataContext.
      Dim oDataContext = DatabaseDataContext.GetDatacontext("")
      Dim settings = Setting.GetAllRecords(oDataContext).ToList()
      Setting.ReadSettings(settings)
    End If

    'Getter for every setting
    txtReclamationTime.Text = ReclamationTime
    txtPenaltyInterest.Text = PenaltyInterest
    txtCurrency.Text = Currency
    ' Each assignment has its own Try, so a bad or missing value leaves only that control at its
    ' designer default while the rest still load.
    Try
      cmbRounding.SelectedIndex = Rounding
    Catch ex As Exception
    End Try

    Try
      comPaymentTerm.SelectedValue = PaymentTermNumber
    Catch ex As Exception
    End Try

    Try
      comDeliveryMethod.SelectedValue = DeliveryMethodNumber
    Catch ex As Exception
    End Try

    Try
      comDeliveryTerm.SelectedValue = DeliveryTermNumber
    Catch ex As Exception
    End Try

    Try
      comInvoiceMethod.SelectedValue = InvoiceMethodNumber
    Catch ex As Exception
    End Try

    Try
      txtDefaultTaxRate.Text = DefaultTaxRate.ToString
    Catch ex As Exception
    End Try

    Try
      chkPricesIncludeTax.Checked = PricesIncludeTax
    Catch ex As Exception
    End Try

    Try
      cmbLanguages.DataSource = GetLanguageList()
      ' Language is stored 1-based and the list index is 0-based, so Language 1 selects index 0.
      cmbLanguages.SelectedIndex = Language - 1
    Catch ex As Exception
    End Try

    Try
      ' If MinimumInvoiceNumber doesn't convert to an integer, 1001 is shown instead.
      txtMiminumInvoiceNumber.Text = Conversions.ConvStr(Conversions.ConvInt(MinimumInvoiceNumber, 1001), "")
    Catch ex As Exception
    End Try

    Try
      txtPenaltyInterestAccount.Text = PenaltyInterestAccount
    Catch ex As Exception
    End Try
    'Collection 
    Try
      txtCollectionMessage.Text = CollectionMessage
    Catch ex As Exception

    End Try
    Try
      txtCollectionCost.Text = Conversions.ConvStr(CollectionCost, "")
    Catch ex As Exception
    End Try
    Try
      txtCollectionAccount.Text = CollectionAccount
    Catch ex As Exception
    End Try
    Try
      txtBankDelayDays.Text = Conversions.ConvStr(BankDelayDays, "")
    Catch ex As Exception

    End Try
    Try
      ' The first entry stands for two decimals, so DecimalAmount 3 selects index 1.
      comDecimalAmount.SelectedIndex = (DecimalAmount - 2)
    Catch ex As Exception
    End Try
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub


  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    ReclamationTime = txtReclamationTime.Text
    PenaltyInterest = txtPenaltyInterest.Text
    Currency = txtCurrency.Text
    ' If nothing is selected, SelectedIndex is -1 and that value is stored.
    Rounding = cmbRounding.SelectedIndex
    PaymentTermNumber = Conversions.ConvInt(comPaymentTerm.SelectedValue, 0)
    DeliveryMethodNumber = Conversions.ConvInt(comDeliveryMethod.SelectedValue, 0)
    DeliveryTermNumber = Conversions.ConvInt(comDeliveryTerm.SelectedValue, 0)
    InvoiceMethodNumber = Conversions.ConvInt(comInvoiceMethod.SelectedValue, 0)
    DefaultTaxRate = Conversions.ConvDouble(txtDefaultTaxRate.Text, 0)
    PricesIncludeTax = Conversions.ConvBool(chkPricesIncludeTax.Checked, False)
    ' This reverses the load mapping: index 2 is saved as Language 3. With no selection, -1 + 1
    ' gives 0.
    Language = Conversions.ConvInt(cmbLanguages.SelectedIndex + 1, 0)

    ' Text that is empty or non-numeric converts to 0, and the check below then raises it to 1;
    ' for example, "-5" is saved as 1.
    MinimumInvoiceNumber = Conversions.ConvInt(Conversions.ConvStr(txtMiminumInvoiceNumber.Text, ""), 0)
    If MinimumInvoiceNumber <= 0 Then
      MinimumInvoiceNumber = 1
    End If

    PenaltyInterestAccount = Conversions.ConvStr(txtPenaltyInterestAccount.Text, "")

    CollectionMessage = Conversions.ConvStr(txtCollectionMessage.Text, "")
    CollectionCost = Conversions.ConvDec(txtCollectionCost.Text, 0D)
    CollectionAccount = Conversions.ConvStr(txtCollectionAccount.Text, "")
    BankDelayDays = Conversions.ConvInt(txtBankDelayDays.Text, 0)
    ' Unlike Rounding, this reads the selected item's value rather than its index. That matches
    ' the load mapping only if the items are consecutive numbers starting at 2.
    DecimalAmount = Conversions.ConvInt(comDecimalAmount.SelectedItem, 0)

    ' All settings are assigned above before this single write, so every field is persisted
    ' together.
    Setting.SaveSettingsToDatabase(CType(Me.DataContext, DatabaseDataContext))
    Me.Close()


  End Sub


End Class
