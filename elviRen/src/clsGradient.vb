' Keeps two gradient colours, loaded from the application's "Properties" settings or set through
' the properties and OpenColorDialog, and paints them across a form. LoadColor should run before
' any painting, since until then both fields hold an empty Color. PaintForm fills the area during
' a paint event with a backward-diagonal gradient. DrawBackground renders a forward-diagonal
' gradient into a new bitmap that becomes the form's BackgroundImage.
Option Strict Off
Option Explicit On
Imports System.Drawing.Color
Imports System.Drawing
Friend Class clsGradient

    Dim m_FirstGradColor As Color
    Dim m_SecondGradColor As Color

    Public Sub LoadColor()
        Dim ColorForreg As Integer
        ' A missing setting gives Val("") = 0, and FromArgb(0) yields ARGB 0, which the check
        ' below replaces with a default colour; a stored value of exactly 0 is replaced the same
        ' way.
        ColorForreg = Val(GetSetting(My.Application.Info.Title, "Properties", "FirstColor", ""))
        m_FirstGradColor = Color.FromArgb(ColorForreg)
        If m_FirstGradColor.ToArgb() = 0 Then
            m_FirstGradColor = Color.WhiteSmoke
        End If
        ColorForreg = Val(GetSetting(My.Application.Info.Title, "Properties", "SecondColor", ""))
        m_SecondGradColor = Color.FromArgb(ColorForreg)
        If m_SecondGradColor.ToArgb() = 0 Then
            m_SecondGradColor = Color.FromKnownColor(KnownColor.GradientActiveCaption)
        End If
    End Sub
    Public Sub PaintForm(ByVal frm As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Width and Height are read late-bound under Option Strict Off, and the rectangle spans
        ' the outer size rather than the client area.
        Dim rect As New Rectangle(0, 0, CInt(frm.Width), CInt(frm.Height))
        Dim brush As Brush = New Drawing2D.LinearGradientBrush(rect, m_FirstGradColor, m_SecondGradColor, Drawing2D.LinearGradientMode.BackwardDiagonal)
        e.Graphics.FillRectangle(brush, rect)
        brush.Dispose()
    End Sub
    ''' <summary>
    ''' Typed as Object, so the setter converts the value to Color at run time.
    ''' </summary>
    Public Property FirstColor() As Object
        Get
            FirstColor = m_FirstGradColor
        End Get
        Set(ByVal Value As Object)
            m_FirstGradColor = Value
        End Set
    End Property
    Public Property SecondColor() As Object
        Get
            SecondColor = m_SecondGradColor
        End Get
        Set(ByVal Value As Object)
            m_SecondGradColor = Value
        End Set
    End Property
    Public Function OpenColorDialog(ByVal cColor As Color, ByVal sFS As String, ByVal dlgColor As System.Windows.Forms.ColorDialog) As Color
        Dim ColorForreg As Integer
        Dim s As String = ""
        Select Case sFS
            Case "F"
                s = "FirstColor"
            Case "S"
                s = "SecondColor"
        End Select
        ' The incoming cColor is replaced by the stored setting, so only the key chosen by sFS
        ' decides the dialog's starting colour.
        ColorForreg = Val(GetSetting(My.Application.Info.Title, "Properties", s, ""))
        cColor = Color.FromArgb(ColorForreg)
        With dlgColor
            .Color = cColor
            .ShowDialog()
            ' ShowDialog's result is not checked, so whatever Color the dialog holds is saved and
            ' returned; the class fields stay unchanged until the caller assigns them.
            cColor = .Color
            SaveSetting(My.Application.Info.Title, "Properties", s, CStr(cColor.ToArgb()))
        End With
        OpenColorDialog = cColor
    End Function

    Public Sub DrawBackground(ByVal frm As System.Windows.Forms.Form)
        Dim lgb As Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(frm.ClientRectangle, Me.m_FirstGradColor, Me.m_SecondGradColor, Drawing2D.LinearGradientMode.ForwardDiagonal)
        ' The bitmap has the outer form size, but only the client-sized area is filled.
        Dim b As New System.Drawing.Bitmap(frm.Width, frm.Height)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(b)
        g.FillRectangle(lgb, 0, 0, frm.ClientRectangle.Width, frm.ClientRectangle.Height)
        g.Dispose()
        ' The background drawn before is released: each call draws a new one.
        If frm.BackgroundImage IsNot Nothing Then frm.BackgroundImage.Dispose()
        frm.BackgroundImage = b
        lgb.Dispose()
    End Sub
End Class
