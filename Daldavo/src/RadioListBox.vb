Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class RadioListBox

    Inherits ListBox


    Private components As System.ComponentModel.IContainer


    Private Align As StringFormat
    Private IsTransparent As Boolean = False

    Private TransparentBrush As System.Drawing.Brush = SystemBrushes.Control

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub


    <DefaultValue(False)> _
    Public Property Transparent() As Boolean
        Set(ByVal Value As Boolean)
            IsTransparent = Value
            If IsTransparent Then
                If Me.Parent IsNot Nothing Then
                    MyBase.BackColor = Parent.BackColor
                Else
                    MyBase.BackColor = SystemColors.Control

                End If
                ' Built after BackColor is set, so the brush takes the parent's colour. Moving it
                ' above the assignments would paint items in the old colour. The brush it replaces
                ' is released, unless it is the shared system brush.
                If TransparentBrush IsNot SystemBrushes.Control Then TransparentBrush.Dispose()
                TransparentBrush = New SolidBrush(Me.BackColor)
                MyBase.BorderStyle = BorderStyle.None
            Else
                MyBase.BackColor = SystemColors.Window
                MyBase.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            End If
        End Set
        Get
            Return IsTransparent
        End Get
    End Property

    Public Sub New()
        ' OwnerDrawFixed is what makes OnDrawItem run; without it the radio buttons are never
        ' drawn.
        DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        Align = New StringFormat(StringFormat.GenericDefault)
        Align.LineAlignment = StringAlignment.Center
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        ' DrawItem can arrive with index -1 when the list is empty.
        If e.Index < 0 Then Return
        If e.Index > Items.Count - 1 Then Return
        Dim DotSize As Integer = e.Font.Height
        Dim RSelect As Rectangle
        If IsTransparent AndAlso Not e.State = DrawItemState.Selected Then
            e.Graphics.FillRectangle(TransparentBrush, e.Bounds)
        Else
            e.DrawBackground()
        End If
        Dim Selected As Boolean = ((e.State And DrawItemState.Selected) = DrawItemState.Selected)
        Dim RadioState As VisualStyles.RadioButtonState = IIf(Selected, VisualStyles.RadioButtonState.CheckedNormal, VisualStyles.RadioButtonState.UncheckedNormal)
        Dim PaintBrush As Brush
        Dim OwnBrush As Brush = Nothing
        If (e.State And DrawItemState.Disabled) = DrawItemState.Disabled Then
            PaintBrush = SystemBrushes.GrayText
            RadioState = IIf(Selected, VisualStyles.RadioButtonState.CheckedDisabled, VisualStyles.RadioButtonState.UncheckedDisabled)
        ElseIf (e.State And DrawItemState.Grayed) = DrawItemState.Grayed Then
            PaintBrush = SystemBrushes.GrayText
            RadioState = IIf(Selected, VisualStyles.RadioButtonState.CheckedDisabled, VisualStyles.RadioButtonState.UncheckedDisabled)
        ElseIf (e.State And DrawItemState.Selected) = DrawItemState.Selected AndAlso Not Me.Transparent Then
            PaintBrush = SystemBrushes.HighlightText
        ElseIf ForeColor.IsSystemColor Then
            PaintBrush = SystemBrushes.FromSystemColor(ForeColor)
        Else
            ' A colour that is no system colour has no system brush; it gets one of its own,
            ' released once the item is drawn.
            OwnBrush = New SolidBrush(ForeColor)
            PaintBrush = OwnBrush
        End If
        RSelect = e.Bounds
        RSelect.Width = DotSize
        RadioButtonRenderer.DrawRadioButton(e.Graphics, RSelect.Location, RadioState)
        ' Text starts just past the radio dot plus a 2-pixel gap. With a 13-pixel font it starts
        ' at X+15 and is Bounds.Width-15 wide.
        Dim RText As Rectangle = New Rectangle(e.Bounds.X + DotSize + 2, e.Bounds.Y, e.Bounds.Width - DotSize - 2, e.Bounds.Height)
        If (Not String.IsNullOrEmpty(Me.DisplayMember)) Then
            ' With DisplayMember set, the item's text is that member of the item, whether it is a
            ' DataRowView or any other object.
            e.Graphics.DrawString(Me.GetItemText(Me.Items(e.Index)), e.Font, PaintBrush, RText, Align)
        Else
            e.Graphics.DrawString(Me.Items(e.Index).ToString, e.Font, PaintBrush, RText, Align)
        End If
        e.DrawFocusRectangle()
        If OwnBrush IsNot Nothing Then OwnBrush.Dispose()

    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)
        ' Rerunning the setter picks up the new parent's BackColor, so a transparent list keeps
        ' matching whatever container it is moved into. A list that is not transparent keeps its
        ' own colour and border.
        If IsTransparent Then Transparent = IsTransparent
    End Sub

    Protected Overrides Sub OnParentBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnParentBackColorChanged(e)
        ' Reapplied so a transparent list follows later changes to the parent's colour.
        If IsTransparent Then Transparent = IsTransparent
    End Sub

End Class
