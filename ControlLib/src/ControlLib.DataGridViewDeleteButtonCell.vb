Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports System.ComponentModel

''' <summary>
''' Button cell that draws a remove image from the resources instead of text. Whether it shows as
''' enabled depends on the owning grid's ReadOnly flag, not on the constructor argument.
''' </summary>
Public Class DataGridViewDeleteButtonCell
    Inherits DataGridViewButtonCell
    Private _enabled As Boolean
    Private _buttonState As VisualStyles.PushButtonState
    Protected _buttonImageHot, _buttonImageNormal, _buttonImageDisabled As Image


    Private _buttonImageOffset As Integer
    Private Shared _sharedImageRemove, _sharedImageRemoveDisabled As Image

    
    ' <summary>
    ' Initializes a new instance of the <see cref="DataGridViewDeleteButtonCell">DataGridViewDeleteButtonCell</see> class.
    ' </summary>
    Public Sub New()
        MyBase.New()
        ' This only stores the value. Paint reads Enabled through the getter, which looks at the
        ' grid.
        Enabled = False
        ' Pixel inset of the image inside the button area, used by Paint.
        _buttonImageOffset = 2
        Call LoadImages()
    End Sub

    ' <summary>
    ' Initializes a new instance of the <see cref="DataGridViewDeleteButtonCell">DataGridViewDeleteButtonCell</see> class, with the button optionally enabled.
    ' </summary>
    ' <param name="bEnabled">Enabled or Disabled Button.</param>
    Public Sub New(bEnabled As Boolean)
        MyBase.New()
        Me.Enabled = bEnabled
        _buttonImageOffset = 2
        Call LoadImages()
    End Sub

    ''' <summary>
    ''' Get returns False only when the owning grid is ReadOnly, otherwise True. It dereferences
    ''' DataGridView, so it needs the cell to be in a grid.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            If Me.DataGridView.ReadOnly Then Return False
            Return True
        End Get
        Set(value As Boolean)
            Me._enabled = value
            Me._buttonState = If(value, PushButtonState.Normal, PushButtonState.Disabled)
        End Set
    End Property

    ' <summary>
    ' Gets or sets the <see cref="PushButtonState"/> of the button.
    ' </summary>
    Public Overloads Property ButtonState As PushButtonState
        Get
            ' Derived from Enabled, so only Normal or Disabled is returned, whatever was assigned.
            If Me.Enabled = True Then Return PushButtonState.Normal
            Return PushButtonState.Disabled
        End Get
        Set(value As PushButtonState)
            Me._buttonState = value
        End Set
    End Property

    ' <summary>
    ' Gets the <see cref="Image"/> of the button from the relevant button state.
    ' </summary>
    Public ReadOnly Property ButtonImage As Image
        Get
            ' Pressed, Default and any other state fall back to the normal image.
            Select Case Me.ButtonState
                Case PushButtonState.Disabled : Return _buttonImageDisabled
                Case PushButtonState.Hot : Return _buttonImageHot
                Case PushButtonState.Normal : Return _buttonImageNormal
                Case PushButtonState.Pressed : Return _buttonImageNormal
                Case PushButtonState.Default : Return _buttonImageNormal
                Case Else : Return _buttonImageNormal
            End Select
        End Get

    End Property

    ' <summary>
    ' Paints the DataGridViewDeleteButtonCell using the visual styles button renderer.
    ' </summary>
    Protected Overrides Sub Paint(graphics As System.Drawing.Graphics, clipBounds As System.Drawing.Rectangle, cellBounds As System.Drawing.Rectangle, rowIndex As Integer, elementState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As System.Windows.Forms.DataGridViewCellStyle, advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        ' Base drawing of the cell.
        If (paintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background Then
            Dim cellBackground As New SolidBrush(cellStyle.BackColor)
            graphics.FillRectangle(cellBackground, cellBounds)
            ' The brush is disposed right away because Paint runs on every repaint.
            cellBackground.Dispose()
        End If
        If (paintParts And DataGridViewPaintParts.Border) = DataGridViewPaintParts.Border Then
            Me.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        End If

        ' Draws the push button with its image.
        Dim buttonArea As Rectangle = cellBounds
        ' X and Y hold the left and top border widths; Width and Height hold the right and bottom
        ' ones.
        Dim buttonAdjustment As Rectangle = Me.BorderWidths(advancedBorderStyle)
        buttonArea.X += buttonAdjustment.X
        buttonArea.Y += buttonAdjustment.Y
        buttonArea.Height -= buttonAdjustment.Height
        buttonArea.Width -= buttonAdjustment.Width
        ' Fixed 16x6 image box. For example, with buttonArea at (10, 20) it becomes (12, 26, 16,
        ' 6).
        Dim imgRect As Rectangle = New Rectangle(buttonArea.X + _buttonImageOffset, buttonArea.Y + _buttonImageOffset + 4, 16, 6)
        ' The button is drawn without a focus rectangle.
        ButtonRenderer.DrawButton(graphics, buttonArea, Me.ButtonImage, imgRect, False, Me.ButtonState)
    End Sub


    ''' <summary>
    ''' The hot and normal states share one bitmap. Both constructors call this; the bitmaps are
    ''' loaded once and shared by all cells.
    ''' </summary>
    Public Sub LoadImages()
        If _sharedImageRemove Is Nothing Then _sharedImageRemove = My.Resources.remove
        If _sharedImageRemoveDisabled Is Nothing Then _sharedImageRemoveDisabled = My.Resources.remove_disabled
        _buttonImageHot = _sharedImageRemove
        _buttonImageNormal = _sharedImageRemove
        _buttonImageDisabled = _sharedImageRemoveDisabled
    End Sub

End Class
