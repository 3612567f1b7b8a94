' Builds one row of a search-condition panel: a label plus one or two input controls chosen by a
' control-type string. Each new input control is added to the caller's collection. The caller
' passes the same i, y and iNextTabIndex variables to every call, so rows stack downward with
' increasing names and tab order. GetControlList supplies the list of type names, with a blank
' first entry.
Imports System.Drawing
Imports System.Windows.Forms
Imports TranslationLib
Imports CommonLib

Public Class DynamicControls
    ''' <summary>
    ''' i numbers control names, y is the row's top edge, and iNextTabIndex is the tab order; all
    ''' three are advanced here for the next call.
    ''' </summary>
    Public Shared Sub CreateControlToPanel(ByVal strControlType As String,
                                           ByRef pnlSearchConditions As Panel,
                                           ByVal oTagConditionObject As Object,
                                           ByVal strConditionLabelText As String,
                                           ByVal oConditionDefaultValue As Object,
                                           ByRef i As Integer,
                                           ByRef y As Integer,
                                           ByRef iNextTabIndex As Integer,
                                           ByRef oConditionControls As Collection,
                                           Optional iHeight As Integer = 22)
        ' A type that matches none of the Case branches below still gets its label, but no input
        ' control.
        Dim oDynamicControlType As CommonLib.Common.eDynamicControlType = CommonLib.Common.IdentifyControl(strControlType)

        Dim oConditionLabelX As Integer = 5
        Dim ex As Integer = oConditionLabelX
        Dim oConditionControlX As Integer = 120
        ' Example: a 400-pixel panel gives 400 - 120 - 5 = 275 pixels for the input area.
        Dim iWidthPicker As Integer = (pnlSearchConditions.Width - oConditionControlX - ex)
        '------------
        '---ConditionLabel---
        '------------
        Dim oConditionLabel As Label = New Label
        ' Labels are named from y, not i, and all get TabIndex 0.
        oConditionLabel.Name = "lblCondition" & y
        oConditionLabel.AutoSize = True
        ' The label sits 5 pixels below the control's top, to line up with the control's text.
        oConditionLabel.Location = New System.Drawing.Point(oConditionLabelX, y + 5)
        oConditionLabel.Parent = pnlSearchConditions
        oConditionLabel.Text = strConditionLabelText
        oConditionLabel.BackColor = Color.Transparent
        oConditionLabel.TabIndex = 0
        oConditionLabel.Visible = True

        '------------
        '---ConditionControl---
        '------------
        Select Case oDynamicControlType
            Case Common.eDynamicControlType.TextBox
                Dim oCondition As TextBox = New TextBox
                oCondition.Name = "oCondition" & i
                oCondition.Size = New Size(iWidthPicker, iHeight)
                oCondition.Location = New System.Drawing.Point(oConditionControlX, y)
                oCondition.Parent = pnlSearchConditions
                ' ConvStr turns the default value into the box's starting text.
                oCondition.Text = CommonLib.Conversions.ConvStr(oConditionDefaultValue)
                oCondition.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                oCondition.Tag = oTagConditionObject
                oCondition.TabIndex = iNextTabIndex
                oCondition.Visible = True
                oConditionControls.Add(oCondition)
            Case Common.eDynamicControlType.DateTimePicker
                Dim oCondition As DateTimePicker = New DateTimePicker
                oCondition.Name = "oCondition" & i
                ' Each picker takes half the width. Example: CInt(275 / 2) rounds 137.5 to even,
                ' giving 138, so the second picker starts at 120 + 138 = 258.
                oCondition.Size = New Size(CInt(iWidthPicker / 2), iHeight)
                oCondition.Location = New System.Drawing.Point(oConditionControlX, y)
                oCondition.Parent = pnlSearchConditions
                oCondition.Format = DateTimePickerFormat.Short
                oCondition.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                oCondition.Tag = oTagConditionObject
                oCondition.TabIndex = iNextTabIndex
                oCondition.ShowCheckBox = True
                ' Both pickers start checked, so both ends of the range are active until the user
                ' clears one.
                oCondition.Checked = True
                oCondition.Visible = True
                oConditionControls.Add(oCondition)

                ' The second picker uses its own number, so a date row uses two i values; its name
                ' prefix is dtCondition.
                i = i + 1
                Dim oCondition1 = New DateTimePicker
                oCondition1.Name = "dtCondition" & i
                oCondition1.Size = New Size(CInt(iWidthPicker / 2), iHeight)
                oCondition1.Location = New System.Drawing.Point(oConditionControlX + CInt(iWidthPicker / 2), y)
                oCondition1.Parent = pnlSearchConditions
                oCondition1.Format = DateTimePickerFormat.Short
                oCondition1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                oCondition1.Tag = oTagConditionObject
                ' Both pickers share one tab index, and the counter rises only once for the row.
                oCondition1.TabIndex = iNextTabIndex
                oCondition1.ShowCheckBox = True
                oCondition1.Checked = True
                oCondition1.Visible = True
                oConditionControls.Add(oCondition1)

            Case Common.eDynamicControlType.ComboBox
                ' The ComboBox type yields an unchecked CheckBox with empty text.
                Dim oCondition As CheckBox = New CheckBox
                oCondition.Name = "oCondition" & i
                oCondition.Size = New Size(iWidthPicker, iHeight)
                oCondition.Location = New System.Drawing.Point(oConditionControlX, y)
                oCondition.Parent = pnlSearchConditions
                oCondition.Checked = False
                oCondition.Text = ""
                oCondition.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                oCondition.Tag = oTagConditionObject
                oCondition.TabIndex = iNextTabIndex
                oCondition.Visible = True
                oConditionControls.Add(oCondition)
        End Select
        ' Rows are 22 pixels apart whatever iHeight is; example: y = 10 puts the next row at 32.
        y = y + 22

        ' After a date row, i has risen by two in total, so names stay unique.
        i = i + 1
        iNextTabIndex = iNextTabIndex + 1
    End Sub

    ''' <summary>
    ''' Holds only a name, used as an entry in the list GetControlList returns.
    ''' </summary>
    Public Class DynamicControl


        Private m_strControlName As String
        Property ControlName() As String
            Get
                Return m_strControlName
            End Get
            Set(ByVal value As String)
                m_strControlName = value
            End Set
        End Property

        Sub New()
        End Sub
    End Class

    Public Shared Function GetControlList() As List(Of DynamicControl)
        Dim oControlList As New List(Of DynamicControl)
        ' The first entry has no name, giving a blank first choice ahead of the three type names.
        oControlList.Add(New DynamicControl() With {.ControlName = Nothing})
        oControlList.Add(New DynamicControl() With {.ControlName = "TextBox"})
        oControlList.Add(New DynamicControl() With {.ControlName = "ComboBox"})
        oControlList.Add(New DynamicControl() With {.ControlName = "DateTimePicker"})

        Return oControlList


    End Function
End Class
