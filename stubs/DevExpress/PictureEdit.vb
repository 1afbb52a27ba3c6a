' Stand-in for DevExpress PictureEdit (DevExpress.XtraEditors): a control painting an image by size mode and alignment, with the members the form designer sets.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls

Public Class PictureEdit
    Inherits Control

    Private editValueField As Object

    Public ReadOnly Property Properties As RepositoryItemPictureEdit

    Public Sub New()
        Properties = New RepositoryItemPictureEdit(Me)
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    ' Holds a System.Drawing.Image (or Nothing).
    Public Property EditValue As Object
        Get
            Return editValueField
        End Get
        Set(value As Object)
            ' Setting the value here only repaints and raises no EditValueChanged event, unlike
            ' the DevExpress BaseEdit, which raises it when the edit value changes.
            editValueField = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        Dim back = If(Properties.Appearance.Options.UseBackColor, Properties.Appearance.BackColor, BackColor)
        Using b As New SolidBrush(back)
            e.Graphics.FillRectangle(b, ClientRectangle)
        End Using
        If BackgroundImage IsNot Nothing Then MyBase.OnPaintBackground(e)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Only a System.Drawing.Image in EditValue is drawn here, whereas the DevExpress
        ' PictureEdit also shows an image held as a byte array.
        Dim img = TryCast(editValueField, Image)
        If img IsNot Nothing Then e.Graphics.DrawImage(img, ImageBounds(img.Size, ClientRectangle))
        Select Case Properties.BorderStyle
            Case BorderStyles.NoBorder
            Case BorderStyles.Style3D
                ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Sunken)
            Case Else
                ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Select
        MyBase.OnPaint(e)
    End Sub

    Private Function ImageBounds(img As Size, area As Rectangle) As Rectangle
        Dim w = img.Width, h = img.Height
        Select Case Properties.SizeMode
            Case PictureSizeMode.Stretch
                Return area
            Case PictureSizeMode.StretchHorizontal
                w = area.Width
            Case PictureSizeMode.StretchVertical
                h = area.Height
            Case PictureSizeMode.Zoom, PictureSizeMode.Squeeze
                Dim scale = Math.Min(area.Width / w, area.Height / h)
                If Properties.SizeMode = PictureSizeMode.Zoom OrElse scale < 1 Then
                    w = CInt(w * scale) : h = CInt(h * scale)
                End If
        End Select
        Return Align(New Size(w, h), area, Properties.PictureAlignment)
    End Function

    Private Shared Function Align(sz As Size, area As Rectangle, a As ContentAlignment) As Rectangle
        Dim x = area.X, y = area.Y
        If (a And (ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter)) <> 0 Then x += (area.Width - sz.Width) \ 2
        If (a And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0 Then x += area.Width - sz.Width
        If (a And (ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight)) <> 0 Then y += (area.Height - sz.Height) \ 2
        If (a And (ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight)) <> 0 Then y += area.Height - sz.Height
        Return New Rectangle(New Point(x, y), sz)
    End Function
End Class

''' <summary>The PictureEdit's settings; every change repaints the owner.</summary>
Public Class RepositoryItemPictureEdit
    Implements ISupportInitialize

    Private ReadOnly owner As Control
    Private borderStyleField As BorderStyles
    Private alignmentField As ContentAlignment = ContentAlignment.MiddleCenter
    Private sizeModeField As PictureSizeMode

    Public ReadOnly Property Appearance As AppearanceObject
    ''' <summary>
    ''' ShowMenu is only stored in this stub and no context menu ever appears, whereas in DevExpress
    ''' it turns the editor's picture menu on or off.
    ''' </summary>
    Public Property ShowMenu As Boolean = True

    Friend Sub New(owner As Control)
        Me.owner = owner
        Appearance = New AppearanceObject(owner)
    End Sub

    Public Property BorderStyle As BorderStyles
        Get
            Return borderStyleField
        End Get
        Set(value As BorderStyles)
            borderStyleField = value
            owner.Invalidate()
        End Set
    End Property

    Public Property PictureAlignment As ContentAlignment
        Get
            Return alignmentField
        End Get
        Set(value As ContentAlignment)
            alignmentField = value
            owner.Invalidate()
        End Set
    End Property

    Public Property SizeMode As PictureSizeMode
        Get
            Return sizeModeField
        End Get
        Set(value As PictureSizeMode)
            sizeModeField = value
            owner.Invalidate()
        End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        owner.Invalidate()
    End Sub
End Class

Public Class AppearanceObject
    Private ReadOnly owner As Control
    Private backColorField As Color

    Public ReadOnly Property Options As AppearanceOptions

    Friend Sub New(owner As Control)
        Me.owner = owner
        Options = New AppearanceOptions(owner)
    End Sub

    Public Property BackColor As Color
        Get
            Return backColorField
        End Get
        Set(value As Color)
            backColorField = value
            owner.Invalidate()
        End Set
    End Property
End Class

Public Class AppearanceOptions
    Private ReadOnly owner As Control
    Private useBackColorField As Boolean

    Friend Sub New(owner As Control)
        Me.owner = owner
    End Sub

    Public Property UseBackColor As Boolean
        Get
            Return useBackColorField
        End Get
        Set(value As Boolean)
            useBackColorField = value
            owner.Invalidate()
        End Set
    End Property
End Class

Namespace Controls
    Public Enum BorderStyles
        [Default] = 0
        NoBorder = 1
        Simple = 2
        Flat = 3
        Style3D = 4
    End Enum

    Public Enum PictureSizeMode
        Clip = 0
        Stretch = 1
        Zoom = 2
        StretchHorizontal = 3
        StretchVertical = 4
        Squeeze = 5
    End Enum
End Namespace
