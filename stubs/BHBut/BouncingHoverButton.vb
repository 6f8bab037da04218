' Stand-in written for this project: replaces the BHBut.BouncingHoverButton control (gradient hover button) used by the forms.
Imports System.Drawing.Drawing2D

Namespace BHBut
    Public Class BouncingHoverButton
        Inherits Button

        Public Enum FltStyle
            Standard
            Flat
            Normal
            System
            Popup
            OnlyText
            GradientFade
            Empty
            flat2
            [Default]
            Transparent
            Regul
            Regular
            IntenseEffect
            Button_STANDARD
            XPStyle
            Win
            XP
            StandardFlat
            OptIn
            OnMouseOver
            LightSteelBlueFlat
            Escher
            NoBorder
            Std
        End Enum

        Private mStyle As FltStyle
        Private mHover, mDown As Boolean

        Public Property BackColor1 As Color = SystemColors.Control
        Public Property BackColor2 As Color = SystemColors.ControlDark
        Public Property HoverColor1 As Color = SystemColors.Window
        Public Property HoverColor2 As Color = Color.SteelBlue
        Public Property ClickColor1 As Color = SystemColors.Highlight
        Public Property ClickColor2 As Color = SystemColors.Window
        Public Property HoverForeColor As Color = SystemColors.ControlText
        Public Property BorderNormalColor As Color = SystemColors.ActiveBorder
        Public Property BorderHoverColor As Color = SystemColors.ControlText
        Public Property BorderHover As Boolean = True
        Public Property DrawBorder As Boolean = True

        Public Shadows Property FlatStyle As FltStyle
            Get
                Return mStyle
            End Get
            Set(value As FltStyle)
                mStyle = value
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property Solid As Boolean
            Get
                Select Case mStyle
                    Case FltStyle.Flat, FltStyle.flat2, FltStyle.StandardFlat, FltStyle.LightSteelBlueFlat, FltStyle.Popup, FltStyle.OnlyText, FltStyle.Empty, FltStyle.Transparent
                        Return True
                End Select
                Return False
            End Get
        End Property

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            mHover = True : Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            mHover = False : mDown = False : Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then mDown = True : Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            mDown = False : Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics, r = ClientRectangle
            If r.Width < 1 OrElse r.Height < 1 Then Return
            Dim c1 = BackColor1, c2 = BackColor2, fc = ForeColor, bc = BorderNormalColor
            If Not Enabled Then
                fc = SystemColors.GrayText
            ElseIf mDown Then
                c1 = ClickColor1 : c2 = ClickColor2 : fc = HoverForeColor
                If BorderHover Then bc = BorderHoverColor
            ElseIf mHover Then
                c1 = HoverColor1 : c2 = HoverColor2 : fc = HoverForeColor
                If BorderHover Then bc = BorderHoverColor
            ElseIf Solid Then
                c2 = c1
            End If
            Using b As New LinearGradientBrush(r, c1, c2, LinearGradientMode.Vertical)
                g.FillRectangle(b, r)
            End Using
            If DrawBorder Then
                Using p As New Pen(bc)
                    g.DrawRectangle(p, 0, 0, r.Width - 1, r.Height - 1)
                End Using
            End If
            Dim tr = Rectangle.Inflate(r, -3, -3)
            If Image IsNot Nothing Then
                Dim ir = AlignIn(tr, Image.Size, ImageAlign)
                If Enabled Then g.DrawImage(Image, ir) Else ControlPaint.DrawImageDisabled(g, Image, ir.X, ir.Y, c1)
                If Text.Length > 0 AndAlso TextImageRelation = TextImageRelation.ImageBeforeText Then
                    tr = New Rectangle(ir.Right, tr.Y, Math.Max(0, tr.Right - ir.Right), tr.Height)
                End If
            End If
            TextRenderer.DrawText(g, Text, Font, tr, fc, TextFlags(TextAlign) Or TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
            If Focused AndAlso ShowFocusCues Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(r, -2, -2))
        End Sub

        Private Shared Function AlignIn(r As Rectangle, s As Size, a As ContentAlignment) As Rectangle
            Dim x = r.X + (r.Width - s.Width) \ 2, y = r.Y + (r.Height - s.Height) \ 2
            If (a And (ContentAlignment.TopLeft Or ContentAlignment.MiddleLeft Or ContentAlignment.BottomLeft)) <> 0 Then x = r.X
            If (a And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0 Then x = r.Right - s.Width
            If (a And (ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight)) <> 0 Then y = r.Y
            If (a And (ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight)) <> 0 Then y = r.Bottom - s.Height
            Return New Rectangle(x, y, s.Width, s.Height)
        End Function

        Private Shared Function TextFlags(a As ContentAlignment) As TextFormatFlags
            Dim f = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            Select Case a
                Case ContentAlignment.TopLeft : f = TextFormatFlags.Left Or TextFormatFlags.Top
                Case ContentAlignment.TopCenter : f = TextFormatFlags.HorizontalCenter Or TextFormatFlags.Top
                Case ContentAlignment.TopRight : f = TextFormatFlags.Right Or TextFormatFlags.Top
                Case ContentAlignment.MiddleLeft : f = TextFormatFlags.Left Or TextFormatFlags.VerticalCenter
                Case ContentAlignment.MiddleRight : f = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                Case ContentAlignment.BottomLeft : f = TextFormatFlags.Left Or TextFormatFlags.Bottom
                Case ContentAlignment.BottomCenter : f = TextFormatFlags.HorizontalCenter Or TextFormatFlags.Bottom
                Case ContentAlignment.BottomRight : f = TextFormatFlags.Right Or TextFormatFlags.Bottom
            End Select
            Return f
        End Function
    End Class
End Namespace
