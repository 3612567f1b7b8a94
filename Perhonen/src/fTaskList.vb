Imports System.Windows.Forms
Imports System.Linq
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Imports System.Linq.Expressions
''' <summary>
''' Hakee ja näyttää annetun tilan mukaisia tehtävistä.
''' </summary>
''' <remarks></remarks>
Public Class fTaskList : Inherits Base.fBaseForm
    'Haetut jäsenet
    'Data context datan hakuja varten
    ''' <summary>
    ''' Hakuohjelman käyttämä tietokantakonteksti.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Tietokantakonteksti</returns>
    ''' <remarks></remarks>
    Public Property DataContext As DatabaseDataContext
    'Haettu tehtävälista
    'Asiakkaan luomat tehtävät

    ''' <summary>
    ''' Hakuohjelman näyttämä lista jäsenän itsensä luomista tehtävistä.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Jäsenän luomat tehtävät.</returns>
    ''' <remarks></remarks>
    Public Property CreatorTasks As New SortableBindingList(Of DatabaseLib.Task)
    'Itse asiakkaalle luodut tehtävät

    ''' <summary>
    ''' Hakuohjelman näyttämä lista jäsenelle luoduista tehtävistä.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Jäsenelle luodut tehtävät.</returns>
    ''' <remarks></remarks>
    Public Property WorkerTasks As New SortableBindingList(Of DatabaseLib.Task)

    'Tehtävätila, listalla näytettävät asiakkaat
    Private m_lstMyTasks As New SortableBindingList(Of DatabaseLib.Task)

    ''' <summary>
    ''' Kaikki jäsenen omat tehtävät
    ''' </summary>
    ''' <value></value>
    ''' <returns>Jäsenen omat tehtävät</returns>
    ''' <remarks></remarks>
    Public Property MyTasks() As SortableBindingList(Of DatabaseLib.Task)
        Get
            Return m_lstMyTasks
        End Get
        Set(ByVal Value As SortableBindingList(Of DatabaseLib.Task))
            m_lstMyTasks = Value
        End Set
    End Property

    'Hakuehto "tila":
    'Iso lista tehtävien tiloista, joka päivitetään aina kun tiedot luetaan tietokannasta.
    Private m_lstTaskStates As New List(Of TaskState)
    ''' <summary>
    ''' Listaa kaikki tehtävätilat.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Tehtävätilat</returns>
    ''' <remarks></remarks>
    Public Property TaskStates() As List(Of TaskState)
        Get
            Return m_lstTaskStates
        End Get
        Set(ByVal Value As List(Of TaskState))
            m_lstTaskStates = Value
        End Set
    End Property

    'Hakuehto "asiakas"
    Private m_oSearchCustomer As Customer
    ''' <summary>
    ''' Haun kohteena oleva asiakas.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Asiakas</returns>
    ''' <remarks></remarks>
    Public Property SearchCustomer() As Customer
        Get
            Return m_oSearchCustomer
        End Get
        Set(ByVal Value As Customer)
            m_oSearchCustomer = Value
        End Set
    End Property
    ''' <summary>The task grid of the shown tab; both grids share popMenu.</summary>
    Private ReadOnly Property ShownTasksGrid() As DataGridView
        Get
            Return If(TabControl1.SelectedTab Is TabPage2, grdTasksSearch2, grdTasksSearch1)
        End Get
    End Property
    ''' <summary>
    ''' Hakee aktiivisen tehtävän asiakkaan.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Tehtävän asiakas</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedTaskCustomer() As Customer
        Get
            Dim oResultCustomer As Customer = Nothing
            Dim oUsedGrid As DataGridView = ShownTasksGrid
            If oUsedGrid.SelectedCells.Count > 0 Then
                ' The first selected cell's row is used; FullRowSelect makes that the whole
                ' selected row. The empty new row at the bottom has no DataBoundItem, so it yields
                ' Nothing.
                Dim oDataBoundItem As Object = oUsedGrid.Rows(oUsedGrid.SelectedCells.Item(0).RowIndex).DataBoundItem
                If oDataBoundItem IsNot Nothing Then
                    oResultCustomer = CType(oDataBoundItem, Task).Customer
                End If
            End If
            ' Nothing when no row is selected or the new row is selected. Callers receive it
            ' unchecked.
            Return oResultCustomer
        End Get
    End Property
    ''' <summary>
    ''' Hakee tehtävälistan aktiivisen rivin tehtävän.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Aktiivinen tehtävä</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedTask() As Task
        Get
            Dim oResultTask As Task = Nothing
            Dim oUsedGrid As DataGridView = ShownTasksGrid
            If oUsedGrid.SelectedCells.Count > 0 Then
                Dim oDataBoundItem As Object = oUsedGrid.Rows(oUsedGrid.SelectedCells.Item(0).RowIndex).DataBoundItem
                If oDataBoundItem IsNot Nothing Then
                    oResultTask = CType(oDataBoundItem, Task)
                End If
            End If
            Return oResultTask
        End Get
    End Property

    ''' <summary>
    ''' Tehtävänäkymä pitää muistaa, kuka henkilö on valittuna, jotta tehtävien muokkaus voi päivittää tehtävälistaa
    ''' aina kun se on tarpeen.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Valittu jäsen</returns>
    ''' <remarks></remarks>
    Public Property PersonNumberPreSet As Integer? = Nothing

    ''' <summary>Alustaa tehtävänäkymän.</summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijaa varten.
        InitializeComponent()

        ' Lisää kaikki alustukset InitializeComponent() -kutsun jälkeen.
        DataContext = DatabaseDataContext.GetDatacontext("")
    End Sub

    ''' <summary>Alustaa tehtävänäkymän.</summary>
    ''' <param name="oSearchCustomer">Haettava asiakas.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oSearchCustomer As Customer)

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijaa varten.
        InitializeComponent()

        ' Lisää kaikki alustukset InitializeComponent() -kutsun jälkeen.
        DataContext = DatabaseDataContext.GetDatacontext("")
        If oSearchCustomer IsNot Nothing Then
            SetSearchedCustomer(oSearchCustomer)
        End If

    End Sub

    ''' <summary>Alustaa tehtävänäkymän ja asettaa esivalinnan valmiiksi.</summary>
    ''' <param name="iPersonNumber">Valittu jäsen.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal iPersonNumber As Integer)

        ' Tämä kutsu vaaditaan Windows Form -suunnittelijaa varten.
        InitializeComponent()

        ' Lisää kaikki alustukset InitializeComponent() -kutsun jälkeen.
        DataContext = DatabaseDataContext.GetDatacontext("")
        ' Stored here and applied in fTaskList_Load after the current user has been selected, so a
        ' preset person overrides the logged-in user.
        PersonNumberPreSet = iPersonNumber

    End Sub


    ''' <summary>Hakee tarvittavat tiedot hakunäyttöön.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub fTaskList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Ohjelman nimi: Aseta tietokannan nimi otsikkoon
        Text = Me.Text & " - " & CommonLib.Common.LoginSqlServer & " - " & CommonLib.Common.LoginDatabase

        'Tee hakuehdoista valintalista:

        'Alusta jäsenet:
        Dim lstPersons As New List(Of DatabaseLib.Person)

        'Tyhjä rivi (eli ei hakua) näkyy automaattisesti
        lstPersons.Add(New DatabaseLib.Person With {.PersonNumber = -1, .PersonName1 = "(ei suodatusta)"})

        'Lisää hakujen tektijäksi:
        lstPersons.AddRange(Person.GetAllRecords(DataContext, True))

        cmbPersons.Items.Clear()
        cmbPersons.ValueMember = "PersonNumber"
        cmbPersons.DisplayMember = "PersonName"
        ' ValueMember and DisplayMember are set before DataSource. The "no filter" entry is added
        ' first, so it sits at index 0.
        cmbPersons.DataSource = lstPersons

        Try
            ' If the current user cannot be found or selected, the error is ignored and the combo
            ' stays on the "no filter" entry.
            Dim oCurrentPerson As Person = Main.UserPerson(True)

            If oCurrentPerson IsNot Nothing Then
                cmbPersons.SelectedValue = oCurrentPerson.PersonNumber
            End If
        Catch ex As Exception

        End Try

        'Esivalinta:
        If PersonNumberPreSet.HasValue Then
            Try
                ' Errors from an unusable preset are ignored so the form still opens.
                cmbPersons.SelectedValue = PersonNumberPreSet.Value
            Catch ex As Exception

            End Try

        End If

        'Alusta tehtävätilat (kirjattu, Valmis...)
        Dim lstTaskStates As List(Of TaskState) = TaskState.GetAllRecords(DataContext).ToList()

        ' Both grids get the same task state list for their state column.
        ControlLib.DatagridViewController.SetTasksDatagridView(grdTasksSearch1, lstTaskStates)
        ControlLib.DatagridViewController.SetTasksDatagridView(grdTasksSearch2, lstTaskStates)

        ' Subscribed in code rather than with Handles. A second subscription would open the task
        ' twice per double-click.
        AddHandler grdTasksSearch1.CellDoubleClick, AddressOf TaskGrid_DoubleClick
        AddHandler grdTasksSearch2.CellDoubleClick, AddressOf TaskGrid_DoubleClick

        Dim blnTasksLoaded As Boolean = False

        ' Date defaults are only written when the reminder box is unchecked at load time.
        If chkReminders.Checked = True Then
            blnTasksLoaded = True
        End If
        If blnTasksLoaded = False Then
            ' Today ±30 days, cut to midnight. The start picker is unchecked in the designer, so
            ' this start value only matters as the base for the five-year fallback in SearchTasks.
            dtpTaskDateStart.Value = Now.AddDays(-30).Date
            dtpTaskDateEnd.Value = Now.AddDays(30).Date
        End If
    End Sub

    ''' <summary>Näyttää kontekstivalikosta aktiivisen tehtävän.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub popShowTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles popShowTask.Click
        TaskController.ShowTaskForm(SelectedTask)
    End Sub

    ''' <summary>
    ''' Kun tehtäväriviä pyöräyttää hiiren kakkospainikkeella ylöspäin, kontekstivalikoiden pitää
    ''' valita se rivi alta todellisuudessa!
    ''' </summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks>Käytetään kontekstivalikossa</remarks>
    Private Sub grdTasksSearch1_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdTasksSearch1.CellMouseDown, grdTasksSearch2.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' Right-click does not move the current cell by itself. Setting it here makes the
            ' context menu act on the row under the mouse, in either grid.
            DirectCast(sender, DataGridView).CurrentCell = DirectCast(sender, DataGridView)(e.ColumnIndex, e.RowIndex)
        End If
    End Sub


    ''' <summary>Näytä kontekstivalikon 'Näytä Assiakas' 'Asiakas'-välilehdellä valittu asiakas.</summary>
    ''' <remarks></remarks>
    Private Sub popShowCustomer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles popShowCustomer.Click
        CustomerController.ShowCustomerForm(SelectedTaskCustomer)
    End Sub

    ''' <summary>Näyttää 'Asiakas'-välilehdellä aktiivisena olevan asiakkaan tehtävät.</summary>
    ''' <remarks></remarks>
    Private Sub popShowCustomerTasks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles popShowCustomerTasks.Click
        CustomerController.ShowCustomerTasksForm(SelectedTaskCustomer)
    End Sub

    ''' <summary>Näyttää 'Asiakas'-välilehdellä aktiivisena olevan asiakkaan kalenteritapahtumat.</summary>
    ''' <remarks></remarks>
    Private Sub popShowCustomerCalendar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles popShowCustomerCalendar.Click
        CustomerController.ShowCustomerCalendarForm(SelectedTaskCustomer)
    End Sub

    ''' <summary>Näyttää 'Asiakas'-välilehdellä aktiivisena olevan asiakkaan linkit.</summary>
    ''' <remarks></remarks>
    Private Sub popShowCustomerLinks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles popShowCustomerLinks.Click
        CustomerController.ShowCustomerLinkForm(SelectedTaskCustomer, DataContext)
    End Sub

    ''' <summary>Näyttää 'Asiakas'-välilehdellä aktiivisena olevan asiakkaan kuvat.</summary>
    ''' <remarks></remarks>
    Private Sub popShowCustomerPictures_Click(ByVal sender As Object, ByVal e As EventArgs) Handles popShowCustomerPictures.Click
        CustomerController.ShowCustomerPicturesForm(SelectedTaskCustomer, DataContext)
    End Sub


    ''' <summary>Hakee tehtävänäyttöön annettujen hakuehtojen mukaiset tehtävät.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ' Clearing the customer text is how the user drops the customer filter. SearchCustomer
            ' is otherwise kept between searches.
            If txtSearchCustomer.Text = "" And SearchCustomer IsNot Nothing Then
                SearchCustomer = Nothing
            End If
            SearchTasks(SearchCustomer)

        Catch ex As Exception
            MsgBox("Virhe tietojen hakemisessa: " & ex.Message)
        End Try
    End Sub

    ''' <summary>Hakee tietokannasta ne tehtävät, jotka vastaavat annettua hakua.</summary>
    ''' <param name="oSearchCustomer">Haettava asiakas.</param>
    ''' <remarks></remarks>
    Public Sub SearchTasks(Optional oSearchCustomer As Customer = Nothing)
        Me.Cursor = Cursors.WaitCursor
        Try
        'Aloita data contextin käyttö
        DataContext = DatabaseDataContext.GetDatacontext("")

        'Siisti tehtävälista
        grdTasksSearch1.DataSource = Nothing
        ' The grids are unbound first so they never show the old lists while the new queries run.
        grdTasksSearch2.DataSource = Nothing

        'Lue listat
        Dim oPerson As Person = CType(cmbPersons.SelectedItem, Person)
        Dim oPersonFilter As Person = CType(cmbPersons.SelectedItem, Person)

        Dim iSearchPersonNumberFilter As System.Nullable(Of Integer)
        iSearchPersonNumberFilter = Nothing

        If oPersonFilter IsNot Nothing Then
            iSearchPersonNumberFilter = oPersonFilter.PersonNumber
        End If

        Dim iSearchCustomerNumberFilter As System.Nullable(Of Integer)
        iSearchCustomerNumberFilter = Nothing

        If oSearchCustomer IsNot Nothing Then
            iSearchCustomerNumberFilter = oSearchCustomer.CustomerNumber
        End If

        'Aseta päivämäärien filttereiden oletusarvot
        Dim dtTaskDateStart As Date
        Dim dtTaskDateEnd As Date

        ' An unchecked picker still carries a date. The start falls back to five years before the
        ' picker's value. With the Load defaults the start picker is unchecked and set to today
        ' minus 30 days, so the search starts five years and 30 days back.
        If dtpTaskDateStart.Checked = True Then
            dtTaskDateStart = dtpTaskDateStart.Value
        Else
            'Hae max 5 vuotta aikaisempia tietoja
            dtTaskDateStart = dtpTaskDateStart.Value.AddYears(-5)
        End If
        ' An unchecked end ignores the picker and reaches five years past the current moment, not
        ' past the picker's value.
        If dtpTaskDateEnd.Checked = True Then
            dtTaskDateEnd = dtpTaskDateEnd.Value
        Else
            'Hae max 5 vuotta tulevaa dataa
            dtTaskDateEnd = Now.AddYears(5)
        End If

        'Lue omat tehtävät
        Dim lstMyTasks As IQueryable(Of DatabaseLib.Task) = GetWorkerSearchQuery(cmbTaskStates.SelectedIndex, dtTaskDateStart, dtTaskDateEnd, iSearchPersonNumberFilter, iSearchCustomerNumberFilter, chkReminders.Checked, DataContext, txtSearchText.Text)

        'Lue luodut tehtävät
        Dim lstCreatedTasks As IQueryable(Of DatabaseLib.Task) = GetCreatorSearchQuery(cmbTaskStates.SelectedIndex, dtTaskDateStart, dtTaskDateEnd, iSearchPersonNumberFilter, iSearchCustomerNumberFilter, DataContext)

        'Päivitä datat gridviewhin
        WorkerTasks = New SortableBindingList(Of DatabaseLib.Task)(lstMyTasks.ToList())

        ' ToList runs both queries here. Any database error surfaces at this point and is reported
        ' by btnSearch_Click.
        CreatorTasks = New SortableBindingList(Of DatabaseLib.Task)(lstCreatedTasks.ToList())

        ' The first grid (tab "Tekijänä") shows tasks worked on. The second grid (tab "Luojana")
        ' shows tasks created.
        grdTasksSearch1.DataSource = WorkerTasks

        grdTasksSearch2.DataSource = CreatorTasks
        grdTasksSearch1.Focus()

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Palauttaa hakukysely kaikista hakuehdot täyttävistä tehtävistä, joissa hakea jäsenet ovat työntekijöinä.
    ''' </summary>
    ''' <param name="iTaskStateFilterIndex">Tehtävätila</param>
    ''' <param name="dtTaskDateStart">Tehtävän alkamispäivä</param>
    ''' <param name="dtTaskDateEnd">Tehtävän päättymispäivä</param>
    ''' <param name="iSearchPersonNumberFilter">Jäsennumero</param>
    ''' <param name="iSearchCustomerNumberFilter">Asiakasnumero</param>
    ''' <param name="bRemindersOnly">Näytetäänkö vain muistutuksien tehtävät</param>
    ''' <param name="oDataContext">Tietokantakonteksti</param>
    ''' <param name="strSearchTextFilter">Etsittävä sana tai sanapari</param>
    ''' <returns>Kaikki hakuehdot täyttävät työntekijänä olevat tehtävät.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetWorkerSearchQuery(iTaskStateFilterIndex As System.Nullable(Of Integer), dtTaskDateStart As Date, dtTaskDateEnd As Date, iSearchPersonNumberFilter As System.Nullable(Of Integer), iSearchCustomerNumberFilter As System.Nullable(Of Integer), bRemindersOnly As Boolean, ByRef oDataContext As DatabaseLib.DatabaseDataContext, Optional strSearchTextFilter As String = "") As IQueryable(Of DatabaseLib.Task)
        ' Returns a deferred query, so nothing reaches the database until the caller enumerates it
        ' (SearchTasks calls ToList). The query is bound to oDataContext, so it must be enumerated
        ' while that context is alive.
        Dim lstResultQuery As IQueryable(Of DatabaseLib.Task)
        Dim lstTasks As IQueryable(Of DatabaseLib.Task)
        'Hae tehtävien perustiedot
        Dim iTaskStateFilter As Integer = 1
        ' Index follows the order of cmbTaskStates items: 1 selects only open tasks, 2 only
        ' finished ones. 0 (no filter), -1 (nothing selected) and Nothing all fall through to
        ' both.
        If iTaskStateFilterIndex = iTaskStateFilter Then
            lstTasks = Task.GetTasksByOpenStatus(oDataContext, True, False)
        Else
            iTaskStateFilter = 2
            If iTaskStateFilterIndex = iTaskStateFilter Then
                lstTasks = Task.GetTasksByOpenStatus(oDataContext, False, True)
            Else
                lstTasks = Task.GetTasksByOpenStatus(oDataContext, True, True)
            End If
        End If

        'Datan suodatus
        lstResultQuery = (From t As Task In lstTasks)

        ' -1 is the "(ei suodatusta)" entry added in fTaskList_Load, so it means no person filter.
        ' Only active TaskPerson rows make a person a worker on the task.
        If iSearchPersonNumberFilter IsNot Nothing AndAlso iSearchPersonNumberFilter <> -1 Then
            lstResultQuery = (From t As Task In lstResultQuery Where (From tp As TaskPerson In t.TaskPersons Where tp.TaskPersonIsActive = True).Select(Function(tp) tp.PersonNumber).Contains(iSearchPersonNumberFilter.Value))
        End If
        If iSearchCustomerNumberFilter IsNot Nothing Then
            lstResultQuery = (From t As Task In lstResultQuery Where t.CustomerNumber = CInt(iSearchCustomerNumberFilter.Value))
        End If

        ' The reminder filter only applies when a real person is selected. With no person filter,
        ' bRemindersOnly is ignored and all matching tasks come back.
        If (iSearchPersonNumberFilter IsNot Nothing AndAlso iSearchPersonNumberFilter <> -1) And bRemindersOnly = True Then
            ' Keeps tasks where that same person has an active row whose reminder date is today or
            ' earlier, so overdue reminders are included as well as today's.
            lstResultQuery = (From t As Task In lstResultQuery Where (From tp As TaskPerson In t.TaskPersons Where tp.TaskPersonIsActive = True And tp.TaskPersonReminderDate IsNot Nothing AndAlso CDate(tp.TaskPersonReminderDate).Date <= Now.Date).Select(Function(tp) tp.PersonNumber).Contains(iSearchPersonNumberFilter.Value))
        End If

        ' Both ends are inclusive. The bounds come from SearchTasks and are five years wide on a
        ' side whose picker is unchecked.
        lstResultQuery = (From t As Task In lstResultQuery Where t.TaskDate >= dtTaskDateStart And t.TaskDate <= dtTaskDateEnd)

        If strSearchTextFilter <> "" Then
            ' Wrapping in * makes Like match the text anywhere in the field. For example, "kone"
            ' becomes "*kone*".
            strSearchTextFilter = "*" & strSearchTextFilter & "*"
            ' A task matches if any one of description, notes or subject contains the text.
            lstResultQuery = (From t As Task In lstResultQuery Where t.TaskDescription Like (strSearchTextFilter) Or t.TaskNotes Like (strSearchTextFilter) Or t.TaskSubject Like (strSearchTextFilter))
        End If

        Return lstResultQuery
    End Function

    ''' <summary>
    ''' Palauttaa hakukysely kaikista hakuehdot täyttävistä tehtävistä, joissa hakea jäsenet ovat luojina.
    ''' </summary>
    ''' <param name="iTaskStateFilterIndex">Tehtävätila</param>
    ''' <param name="dtTaskDateStart">Tehtävän alkamispäivä</param>
    ''' <param name="dtTaskDateEnd">Tehtävän päättymispäivä</param>
    ''' <param name="iSearchPersonNumberFilter">Jäsennumero</param>
    ''' <param name="iSearchCustomerNumberFilter">Asiakasnumero</param>
    ''' <param name="oDataContext">Tietokantakonteksti</param>
    ''' <returns>Kaikki hakuehdot täyttävät luojana olevat tehtävät</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCreatorSearchQuery(iTaskStateFilterIndex As System.Nullable(Of Integer), dtTaskDateStart As Date, dtTaskDateEnd As Date, iSearchPersonNumberFilter As System.Nullable(Of Integer), iSearchCustomerNumberFilter As System.Nullable(Of Integer), ByRef oDataContext As DatabaseLib.DatabaseDataContext) As IQueryable(Of DatabaseLib.Task)
        ' Unlike the worker query, this takes no reminder or free-text filter, so the second tab
        ' is not narrowed by them.
        Dim lstResultQuery As IQueryable(Of DatabaseLib.Task)
        Dim lstTasks As IQueryable(Of DatabaseLib.Task)
        'Hae tehtävien perustiedot
        Dim iTaskStateFilter As Integer = 1
        If iTaskStateFilterIndex = iTaskStateFilter Then
            lstTasks = Task.GetTasksByOpenStatus(oDataContext, True, False)
        Else
            iTaskStateFilter = 2
            If iTaskStateFilterIndex = iTaskStateFilter Then
                lstTasks = Task.GetTasksByOpenStatus(oDataContext, False, True)
            Else
                lstTasks = Task.GetTasksByOpenStatus(oDataContext, True, True)
            End If
        End If

        'Datan suodatus
        lstResultQuery = (From t As Task In lstTasks)

        ' Here the person is matched against the task's own PersonNumber rather than its
        ' TaskPersons, which is what separates this list from the worker list.
        If iSearchPersonNumberFilter IsNot Nothing AndAlso iSearchPersonNumberFilter.Value <> -1 Then
            lstResultQuery = (From t As Task In lstResultQuery Where t.PersonNumber = iSearchPersonNumberFilter.Value)
        End If
        If iSearchCustomerNumberFilter IsNot Nothing Then
            lstResultQuery = (From t As Task In lstResultQuery Where t.CustomerNumber = CInt(iSearchCustomerNumberFilter.Value))
        End If
        lstResultQuery = (From t As Task In lstResultQuery Where t.TaskDate >= dtTaskDateStart And t.TaskDate <= dtTaskDateEnd)

        Return lstResultQuery
    End Function

    ''' <summary>Avaa valitun tehtävän muokkausnäkymän.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Public Sub TaskGrid_DoubleClick(sender As Object, e As EventArgs)
        Dim oSender As DataGridView = CType(sender, DataGridView)
        EditCurrentRowTask(oSender)
    End Sub

    ''' <summary>Avaa muokkausnäkymän annetussa tehtävänäkymän taulukon aktiiviselle riville.</summary>
    ''' <param name="grdDataGridView">Kartoitettava taulukko.</param>
    ''' <remarks></remarks>
    Public Sub EditCurrentRowTask(ByVal grdDataGridView As DataGridView)
        Dim oUsedGrid As DataGridView = grdDataGridView
        If oUsedGrid.SelectedCells.Count > 0 Then
            Dim oDataBoundItem As Object = oUsedGrid.Rows(oUsedGrid.SelectedCells.Item(0).RowIndex).DataBoundItem
            If oDataBoundItem IsNot Nothing Then
                Dim oTask As DatabaseLib.Task = CType(oDataBoundItem, Task)
                'Näytä tehtävän tiedot
                Dim fDisplay As New fCustomerTask(oTask)
                ' Opened modeless, so the list is not refreshed when the task form closes.
                fDisplay.Show()
            End If
        End If
    End Sub

    ''' <summary>Avaa uuden uuden tehtävän lisäysnäkymän.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub btnNewTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewTask.Click
        CreateNewTask()
    End Sub

    ''' <summary>Avaa uuden tehtävän näkymän.</summary>
    ''' <remarks></remarks>
    Public Sub CreateNewTask()
        'Jos tehtävänäkymästä on valittuna asiakas, käytä sitä oletusarvona.
        If SearchCustomer Is Nothing Then
            Dim fNewTask As New fCustomerTask
            fNewTask.Show()
        Else
            ' A customer picked as the search filter becomes the default customer of the new task.
            Dim fNewTask As New fCustomerTask(SearchCustomer.CustomerNumber)
            fNewTask.Show()
        End If
    End Sub

    ''' <summary>Avaa uuden tehtävän näkymän annetulle asiakkaalle.</summary>
    ''' <param name="iCustomerNumber">Kohdeasiakkaan numero.</param>
    ''' <remarks></remarks>
    Public Sub CreateNewTaskForCustomer(iCustomerNumber As Integer)
        Dim fNewTask As New fCustomerTask(iCustomerNumber)
        fNewTask.Show()
    End Sub


    ''' <summary>Näyttää asiakashaun avustimen.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub txtSearchCustomer_Key(sender As Object, e As KeyEventArgs) Handles txtSearchCustomer.KeyDown

        ' Pressing Ctrl alone jumps to the text search, matching the tooltip on both search boxes.
        If e.KeyCode = Keys.ControlKey Then
            txtSearchText.Focus()
        End If

        'Jos painettiin Enter, avaa CTRL-haku
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' A customer numbered -1 marks "nothing chosen". Only a result with a number of 0 or
            ' more is accepted below.
            Dim oDefault As New Customer
            oDefault.CustomerNumber = -1
            Dim oSearchForm As New fChooseCustomer(CType(oDefault, Object), CType(Me.DataContext, System.Data.Linq.DataContext), Me)
            ' The dialog opens only when the typed text does not select a customer by itself.
            If oSearchForm.SelectObjectByText(CommonLib.Conversions.ConvStr(txtSearchCustomer.Text, "")) = False Then
                oSearchForm.ShowDialog()
            End If
            If oSearchForm.TargetObject IsNot Nothing AndAlso CType(oSearchForm.TargetObject, Customer).CustomerNumber >= 0 Then
                oDefault = CType(oSearchForm.TargetObject, Customer)
                'Aseta asiakas näytettäväksi.
                SetSearchedCustomer(oDefault)

                'Käynnistä haku.
                SearchTasks(SearchCustomer)
            Else
                ' On cancel the filter is cleared, but the text box and lblCustomerNumber keep
                ' their previous contents.
                SearchCustomer = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tämä näyttää hakuehdoissa valitun asiakkaan ja asettaa sen hakuehdoksi.
    ''' </summary>
    ''' <param name="oSelectedCustomer">Näytettävä asiakas</param>
    ''' <remarks></remarks>
    Public Sub SetSearchedCustomer(oSelectedCustomer As Customer)
        'Näytä asiakas
        lblCustomerNumber.Text = "(" & oSelectedCustomer.CustomerNumber & ")"
        ' lblCustomerNumber is hidden in the designer, but it still receives the number for the
        ' chosen customer.
        txtSearchCustomer.Text = oSelectedCustomer.CustomerName1
        'Aseta hakuehto
        SearchCustomer = oSelectedCustomer
    End Sub

    Private Sub txtSearchCustomer_GotFocus(sender As Object, e As EventArgs) _
      Handles txtSearchCustomer.MouseClick, txtSearchCustomer.GotFocus
        ' Entering the customer box clears the text search, and entering the text box clears the
        ' customer box. The two searches are used one at a time.
        txtSearchText.Text = ""
        txtSearchCustomer.SelectAll()
    End Sub

    Private Sub txtSearchText_GotFocus(sender As Object, e As EventArgs) _
      Handles txtSearchText.MouseClick, txtSearchText.GotFocus
        txtSearchCustomer.Text = ""
        txtSearchText.SelectAll()
    End Sub

    ''' <summary>Tehtävähakutaulukkoon annetaan näppäimistönsyöte</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub grdTasksSearch1_KeyDown(sender As Object, e As KeyEventArgs) Handles grdTasksSearch1.KeyDown
        'Jos painettiin Enter, lisääTehtävä tai avaa tehtävä
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            'Luo uusi tehtävä, jos valittu on viimeinen rivi, muuten avaa tehtävä.

            If grdTasksSearch1.CurrentRow.IsNewRow Then
                ' The empty new row at the bottom stands for "add". Enter on it creates a task
                ' instead of opening one.
                CreateNewTask()
            Else
                EditCurrentRowTask(grdTasksSearch1)
            End If
        ElseIf e.Control Then
            e.Handled = True
            'Siirrä kohdistus tehtävähakuun
            txtSearchCustomer.Focus()
        End If
    End Sub

    ''' <summary>Uuden tehtävän luomisen pikavalinta kutsuu tätä aliohjelmaa.</summary>
    ''' <remarks></remarks>
    Public Sub CreateNewShortcut() Handles Me.KeyDownCtrlPlus, Me.KeyDownCtrlSpace
        ' These events come from Base.fBaseForm. Both Ctrl+Plus and Ctrl+Space create a task.
        CreateNewTask()
    End Sub

    ''' <summary>Kun näkymä näytetään, kohdistus asetetaan tehtävähaun tekstikenttään.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub fTaskList_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        txtSearchCustomer.Focus()
    End Sub


    ''' <summary>Hakutekstikentän tapahtumankäsittelijä. Enter-painallus lukee hakutulokset.
    ''' CTRL-painallus siirtää kohdistuksen asiakashakuun.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub txtSearchText_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchText.KeyDown
        ' Enter here searches without a customer, so a text search never applies the customer
        ' filter.
        If e.KeyCode = Keys.Enter Then
            'Haetaan tehtävät
            SearchTasks()
        ElseIf e.KeyCode = Keys.ControlKey Then
            'Siirretään kohdistus asiakashakuun
            txtSearchCustomer.Focus()
        End If
    End Sub

    Private Sub chkReminders_CheckStateChanged(sender As Object, e As EventArgs) Handles chkReminders.CheckStateChanged
        If chkReminders.Checked = True Then
            chkReminders.ForeColor = Color.Red
        Else
            chkReminders.ForeColor = Color.Black
        End If
    End Sub

    Private Sub cmbTaskStates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTaskStates.SelectedIndexChanged
        ' Index 0 is "(ei suodatusta)". Any real filter turns the label red to show it narrows the
        ' results.
        If cmbTaskStates.SelectedIndex > 0 Then
            cmbTaskStates.ForeColor = Color.Red
        Else
            cmbTaskStates.ForeColor = Color.Black
        End If
    End Sub

    Private Sub cmbPersons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPersons.SelectedIndexChanged
        ' Index 0 is the -1 "no filter" person added in Load.
        If cmbPersons.SelectedIndex > 0 Then
            cmbPersons.ForeColor = Color.Red
        Else
            cmbPersons.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>Kopioi aktiivisen tehtävän uudeksi.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub popCopyTaskToNewTask_Click(sender As System.Object, e As System.EventArgs) Handles popCopyTaskToNewTask.Click
        Dim oUsedGrid As DataGridView = ShownTasksGrid
        ' Reads the shown tab's grid's selected row directly instead of through SelectedTask.
        If oUsedGrid.SelectedCells.Count > 0 Then
            TaskController.CopyTaskToNewTask(CType(oUsedGrid.Rows(oUsedGrid.SelectedCells(0).RowIndex).DataBoundItem, Task), Me.DataContext)
        End If
    End Sub

    ''' <summary>Kopioi aktiivisen tehtävän uudeksi usealle asiakkaalle.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub popCopyTaskToCustomers_Click(sender As System.Object, e As System.EventArgs) Handles popCopyTaskToCustomers.Click
        Dim oUsedGrid As DataGridView = grdTasksSearch1
        TaskController.CopyTaskToCustomers(SelectedTask, Me.DataContext)
    End Sub

    ''' <summary>Avaa tehtävien tulostusnäkymän.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuPrintTasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintTasks.Click
        ' The print view receives this form's current DataContext, the one from the latest search.
        Dim oPrintForm As New fPrintTasks(CType(Me.DataContext, System.Data.Linq.DataContext))
        oPrintForm.ShowDialog()
    End Sub

#Region "Menu"
    ''' <summary>Näyttää hakuruudussa (tällä hetkellä) valitun asiakkaan tiedot</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuDisplayCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayCustomer.Click
        ' The main menu "Näytä" items act on the customer chosen as the search filter, not the
        ' selected row. They pass Nothing when no customer is chosen.
        CustomerController.ShowCustomerForm(SearchCustomer)
    End Sub

    ''' <summary>Näyttää valitun asiakkaan linkit.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuDisplayCustomerLinks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayCustomerLinks.Click
        CustomerController.ShowCustomerLinkForm(SearchCustomer, Me.DataContext)
    End Sub

    ''' <summary>Näyttää valitun asiakkaan kalenteritapahtumat.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuDisplayCustomerCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayCustomerCalendar.Click
        CustomerController.ShowCustomerCalendarForm(SearchCustomer)
    End Sub
    ''' <summary>Näyttää valitun asiakkaan tehtävät.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuDisplayCustomerTasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayCustomerTasks.Click
        CustomerController.ShowCustomerTasksForm(SearchCustomer)
    End Sub

    ''' <summary>Näyttää valitun asiakkaan kuvat.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuDisplayCustomerPictures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayCustomerPictures.Click
        CustomerController.ShowCustomerPicturesForm(SearchCustomer, Me.DataContext)
    End Sub

    ''' <summary>Avaa aktiivisen tehtävän.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuDisplayTask_Click(sender As System.Object, e As System.EventArgs) Handles mnuDisplayTask.Click
        TaskController.ShowTaskForm(SelectedTask)
    End Sub

    ''' <summary>Kopioi aktiivisen tehtävän uudeksi.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuCopyTaskToNewTask_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyTaskToNewTask.Click
        Dim oUsedGrid As DataGridView = ShownTasksGrid
        If oUsedGrid.SelectedCells.Count > 0 Then
            TaskController.CopyTaskToNewTask(CType(oUsedGrid.Rows(oUsedGrid.SelectedCells(0).RowIndex).DataBoundItem, Task), Me.DataContext)
        End If
    End Sub

    ''' <summary>Kopioi aktiivisen tehtävän uudeksi usealle asiakkaalle.</summary>
    ''' <param name="sender">Tapahtuman lähettäjä.</param>
    ''' <param name="e">Tapahtuman tapahtumaparamterit.</param>
    ''' <remarks></remarks>
    Private Sub mnuCopyTaskToCustomers_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyTaskToCustomers.Click
        Dim oUsedGrid As DataGridView = grdTasksSearch1
        TaskController.CopyTaskToCustomers(SelectedTask, Me.DataContext)
    End Sub
#End Region
End Class
