''' <summary>
''' Lets the user pick a person from the register through a chooser dialog, working against the data
''' context passed to the constructor. If the register is empty, a person editor opens first. Once a
''' person is chosen, their Windows user name is set, the changes are saved and the form closes with
''' OK. SelectedPerson then holds the choice for the caller to read.
''' </summary>
Public Class fCRMPersonNotification
    Inherits Base.fBaseForm
    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Private m_oSelectedPerson As DatabaseLib.Person
    Public Property DataContext As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property
    Public Property SelectedPerson As DatabaseLib.Person
        Get
            Return m_oSelectedPerson
        End Get
        Set(value As DatabaseLib.Person)
            m_oSelectedPerson = value
        End Set
    End Property
    ''' <summary>
    ''' The data context must not be Nothing, because the button handlers read Persons from it and
    ''' call SubmitChanges on it.
    ''' </summary>
    Public Sub New(oDataContext As DatabaseLib.DatabaseDataContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DataContext = oDataContext
    End Sub

    Private Sub fCRMPersonNotification_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnChooseExistingPerson_Click(sender As System.Object, e As System.EventArgs) Handles btnChooseExistingPerson.Click
        Try
            ' When there are no persons yet, the person editor opens modally so the chooser has
            ' something to list; the chooser still opens afterwards, whether or not a person was
            ' created.
            If DataContext.Persons.Count = 0 Then
                MsgBox("Henkilörekisterissä ei vielä ole henkilöitä. Luo seuraavaksi henkilöt.")
                Using oForm = New fPerson()
                    oForm.ShowDialog()
                End Using
            End If
            Dim oPerson = New DatabaseLib.Person()
            ' PersonNumber -1 marks "nothing chosen": the check below accepts only a TargetObject
            ' whose number is 0 or more, so a result that still carries -1 leaves SelectedPerson
            ' and the dialog result unchanged.
            oPerson.PersonNumber = -1
            Using oChooseForm = New fChoosePerson(oPerson, DataContext)
                oChooseForm.ShowDialog()
                If Not oChooseForm.TargetObject Is Nothing AndAlso DirectCast(oChooseForm.TargetObject, DatabaseLib.Person).PersonNumber >= 0 Then
                    SelectedPerson = DirectCast(oChooseForm.TargetObject, DatabaseLib.Person)
                    ' The user name is written onto the chosen entity before SubmitChanges, so it
                    ' is saved through the same data context.
                    SelectedPerson.PersonWindowsUserName = fMain.GetCurrentWindowsUserName
                    DataContext.SubmitChanges()

                    ' Setting DialogResult closes this modal form and tells the caller that a
                    ' person was chosen.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End Using
        Catch ex As Exception
            ' Any failure, including one from SubmitChanges, is shown to the user and the form
            ' stays open.
            MsgBox("Virhe henkilön valinnassa: " & ex.Message)
        End Try

    End Sub

    Private Sub btnCreateNewPerson_Click(sender As System.Object, e As System.EventArgs)
        Try
            Dim oForm = New fPerson()
            oForm.ShowDialog()
            btnChooseExistingPerson_Click(Me, Nothing)
        Catch ex As Exception
            MsgBox("Virhe henkilön valinnassa: " & ex.Message)
        End Try
    End Sub
End Class
