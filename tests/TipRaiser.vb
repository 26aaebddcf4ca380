Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports SydeVex.ToolTipEx.SydeVex.WinControls
Imports Xunit

' Windows Forms under Mono keeps one X connection: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Raises a ToolTip's Popup and Draw events through its own non-public OnPopup and OnDraw, with the
''' arguments Windows Forms gives when it shows the tip of a control.
''' </summary>
Module TipRaiser

    Private Sub Raise(ByVal tip As ToolTip, ByVal name As String, ByVal e As EventArgs)
        GetType(ToolTip).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tip, New Object() {e})
    End Sub

    ''' <summary>The size of the tip of control after Popup, starting from the given size.</summary>
    Function RaisePopup(ByVal tip As ToolTip, ByVal control As Control, ByVal size As Size) As Size
        Dim e As New PopupEventArgs(control, control, False, size)
        Raise(tip, "OnPopup", e)
        Return e.ToolTipSize
    End Function

    ''' <summary>The tip of control as Draw paints it on a Bitmap of the given size.</summary>
    Function RaiseDraw(ByVal tip As ToolTip, ByVal control As Control, ByVal size As Size) As Bitmap
        Dim picture As New Bitmap(size.Width, size.Height)
        Using g As Graphics = Graphics.FromImage(picture)
            Raise(tip, "OnDraw", New DrawToolTipEventArgs(g, control, control, New Rectangle(Point.Empty, size), _
                                                           tip.GetToolTip(control), tip.BackColor, tip.ForeColor, SystemFonts.DefaultFont))
        End Using
        Return picture
    End Function

    Function IsDark(ByVal c As Color) As Boolean
        Return CInt(c.R) + c.G + c.B < 200
    End Function

    ''' <summary>The rightmost x of a dark pixel from row top down, inside the border; -1 if none.</summary>
    Function RightmostInk(ByVal picture As Bitmap, ByVal top As Integer) As Integer
        Dim rightmost As Integer = -1
        For y As Integer = top To picture.Height - 3
            For x As Integer = 2 To picture.Width - 3
                If x > rightmost AndAlso IsDark(picture.GetPixel(x, y)) Then rightmost = x
            Next
        Next
        Return rightmost
    End Function

    Function Form1ToolTip(ByVal form As WindowsApplication1.Form1) As ToolTipEx
        Return CType(form.GetType().GetProperty("ToolTipEx1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), ToolTipEx)
    End Function

    Sub PumpMessages(ByVal seconds As Double)
        Dim start As DateTime = DateTime.Now
        While (DateTime.Now - start).TotalSeconds < seconds
            Application.DoEvents()
        End While
    End Sub
End Module
