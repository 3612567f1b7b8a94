''' <summary>
''' Wraps the embedded invoice_member.rpt layout in a typed report and pairs it with a factory for
''' cached use. invoice_member inherits ReportClass, pins its resource names with getters whose
''' setters do nothing, and maps fifteen named properties onto fixed positions in
''' ReportDefinition.Sections. Cachedinvoice_member implements ICachedReport on top of Component. A
''' caching host queries its constant settings and calls CreateReport, which returns a new
''' invoice_member carrying the component's Site.
''' </summary>
Public Class invoice_member
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Relies entirely on the base constructor; report identity comes only from the name properties
    ''' that follow.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' File name of the layout. The empty setter keeps it at invoice_member.rpt even if something
    ''' assigns another value.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "invoice_member.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Constant True; writes are discarded, so no caller can switch it off.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fully qualified resource name, Report plus the file name. Keep it in step with how the .rpt
    ''' is embedded, or the definition cannot be located under this name.
    ''' </summary>
    Public Overrides Property FullResourceName() As System.String
        Get
            Return "Report.invoice_member.rpt"
        End Get
        Set(ByVal value As System.String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Every section property here returns a fixed slot of ReportDefinition.Sections. It is hidden
    ''' from the property grid and from designer serialization by the two attributes. Names and
    ''' slots do not line up numerically.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Slot 0. Because lookup is by position, changing the section order in
            ' invoice_member.rpt changes what each property returns without any error.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PageHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Page headers occupy slots 1 to 3, named 3, 4 and 1 in that order; PageHeaderSection1
            ' is slot 3.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PageHeaderSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The single group header sits at slot 4, ahead of the details.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' DetailSection2 precedes DetailSection1, at slots 5 and 6.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Slots 7 to 11 hold group footers named 1, 3, 5, 2, 4. For example,
            ' GroupFooterSection4 is slot 11.
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property GroupFooterSection5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property GroupFooterSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Report footer at slot 12, before both page footers.
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PageFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' This report has two page footers. PageFooterSection2 is slot 13, one ahead of
            ' PageFooterSection1, which is the reverse of invoice_eng, where PageFooterSection1 is
            ' 13.
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Slot 14 is the last used, so the layout must provide at least 15 sections or this
            ' accessor fails.
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property
End Class

''' <summary>
''' ICachedReport front for invoice_member, usable as a Component with a toolbox icon taken from
''' report.bmp beside the ExportOptions type.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class Cachedinvoice_member
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport


    ''' <summary>
    ''' Reports True unconditionally; the setter drops whatever it is given.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Constant False for sharing database logon info; assignments have no effect.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Hands back the library's default cache timeout; this class offers no way to change it.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
            'Do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' A fresh invoice_member is created per call, and no instance is retained here.
        Dim rpt As invoice_member = New invoice_member
        ' Passes on this component's Site so the report joins the same container. Without a
        ' container, both are Nothing.
        rpt.Site = Site
        Return rpt
    End Function

    ''' <summary>
    ''' The request argument is unused, and Nothing is returned, so this class contributes no
    ''' request-specific cache key.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function

End Class
