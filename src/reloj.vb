''' <summary>
''' Dial gauge. The needle shows Val(Value) on a 270 degree scale from 0 to Max; below the dial
''' the lines "Texto0 Value" and "Texto1 Value1" are written, and Text is the title.
''' </summary>
Public Class reloj
    Inherits System.Windows.Forms.UserControl

    Private m_Caption As String
    ''' <summary>
    ''' Max sets the full-scale value for both the tick labels and the needle. If Max is zero or
    ''' negative, the needle stays at the start of the scale.
    ''' </summary>
    Private m_Max As Single = 100
    Private m_Texto0 As String
    Private m_Texto1 As String
    Private m_Value As String
    Private m_Value1 As String

    ' The scale starts at the bottom left and runs clockwise to the bottom right.
    Private Const START_ANGLE As Single = 135
    Private Const SWEEP_ANGLE As Single = 270
    ''' <summary>
    ''' The 10 divisions give 11 ticks, 27 degrees apart, running from 135 to 405 degrees.
    ''' </summary>
    Private Const DIVISIONS As Integer = 10

    Public Sub New()
        MyBase.New()
        ' ResizeRedraw invalidates the whole control on each resize, so the dial is laid out again
        ' from the new client size.
        Me.DoubleBuffered = True
        Me.ResizeRedraw = True
        Me.BackgroundImageLayout = ImageLayout.Stretch
    End Sub

    Public Property Caption() As String
        Get
            Caption = m_Caption
        End Get
        Set(ByVal value As String)
            m_Caption = value
            ' Each property setter invalidates the control, so OnPaint redraws the dial with the
            ' new value.
            Invalidate()
        End Set
    End Property

    Public Property Max() As Single
        Get
            Max = m_Max
        End Get
        Set(ByVal value As Single)
            m_Max = value
            Invalidate()
        End Set
    End Property

    Public Property Texto0() As String
        Get
            Texto0 = m_Texto0
        End Get
        Set(ByVal value As String)
            m_Texto0 = value
            Invalidate()
        End Set
    End Property

    Public Property Texto1() As String
        Get
            Texto1 = m_Texto1
        End Get
        Set(ByVal value As String)
            m_Texto1 = value
            Invalidate()
        End Set
    End Property

    Public Property Value() As String
        Get
            Value = m_Value
        End Get
        Set(ByVal value As String)
            m_Value = value
            Invalidate()
        End Set
    End Property

    Public Property Value1() As String
        Get
            Value1 = m_Value1
        End Get
        Set(ByVal value As String)
            m_Value1 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Text is drawn as the dial's title, so a text change has to trigger a repaint.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim cx As Single, cy As Single, r As Single, a As Double, f As Single
        Dim i As Integer
        Dim centro As New StringFormat()

        MyBase.OnPaint(e)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        centro.Alignment = StringAlignment.Center
        centro.LineAlignment = StringAlignment.Center

        ' For example, a 200 by 300 client gives cx 100, cy 135 and r 80. Placing the centre 45%
        ' of the way down leaves room below for the two reading lines.
        cx = Me.ClientSize.Width / 2
        cy = Me.ClientSize.Height * 0.45
        r = Math.Min(Me.ClientSize.Width, Me.ClientSize.Height) * 0.4
        ' When the radius is under 10 pixels, only the base painting is kept.
        If r < 10 Then Exit Sub

        Using pen As New Pen(Me.ForeColor, 2), brush As New SolidBrush(Me.ForeColor), small As New Font(Me.Font.FontFamily, Me.Font.Size * 0.85)
            ' Scale with its divisions and numbers.
            g.DrawArc(pen, cx - r, cy - r, 2 * r, 2 * r, START_ANGLE, SWEEP_ANGLE)
            For i = 0 To DIVISIONS
                ' GDI+ angles run clockwise because y grows downward. So i = 5 gives 270 degrees,
                ' which is the top of the dial.
                a = (START_ANGLE + SWEEP_ANGLE * i / DIVISIONS) * Math.PI / 180
                g.DrawLine(pen, CSng(cx + r * Math.Cos(a)), CSng(cy + r * Math.Sin(a)), _
                           CSng(cx + r * 0.88 * Math.Cos(a)), CSng(cy + r * 0.88 * Math.Sin(a)))
                ' Only even ticks get a number. Max 100 gives 0, 20, ..., 100, and Max 7 gives
                ' rounded labels 0, 1, 3, 4, 6, 7.
                If i Mod 2 = 0 Then
                    g.DrawString(CStr(Math.Round(m_Max * i / DIVISIONS)), small, brush, _
                                 CSng(cx + r * 0.72 * Math.Cos(a)), CSng(cy + r * 0.72 * Math.Sin(a)), centro)
                End If
            Next

            ' Title and caption in the upper half of the dial.
            g.DrawString(Me.Text, Me.Font, brush, cx, cy - r * 0.4, centro)
            ' VB string comparison treats Nothing as equal to "", so an unset caption is skipped
            ' as well.
            If m_Caption <> "" Then g.DrawString(m_Caption, small, brush, cx, cy - r * 0.25, centro)

            ' Needle, kept inside the scale.
            f = 0
            ' Val reads the leading number and returns 0 for text with none. For example, "75 kg"
            ' with Max 100 gives f 0.75, which puts the needle at 337.5 degrees.
            If m_Max > 0 Then f = Val(m_Value) / m_Max
            If f < 0 Then f = 0
            If f > 1 Then f = 1
            a = (START_ANGLE + SWEEP_ANGLE * f) * Math.PI / 180
            Using needle As New Pen(Color.Red, 3)
                g.DrawLine(needle, cx, cy, CSng(cx + r * 0.8 * Math.Cos(a)), CSng(cy + r * 0.8 * Math.Sin(a)))
            End Using
            ' The hub is filled after the needle so that it covers the needle's base.
            g.FillEllipse(brush, cx - 5, cy - 5, 10, 10)

            ' Readings under the dial.
            g.DrawString(m_Texto0 & " " & m_Value, Me.Font, brush, cx, cy + r * 0.75, centro)
            g.DrawString(m_Texto1 & " " & m_Value1, Me.Font, brush, cx, cy + r * 1.05, centro)
        End Using
        centro.Dispose()
    End Sub

End Class
