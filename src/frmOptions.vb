Partial Public Class frmOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ' Variáveis Públicas
    Public fntDescription As Font         ' Fonte do texto
    Public cBackground As Color           ' Cor do Fundo
    Public cTextBackground As Color       ' Cor do Fundo do Texto
    Public cForeground As Color           ' Cor do para primeiro plano
    Public strAlignment As String         ' Alinhamento do Texto
    Public iBorderWidth As Integer        ' Largura da borda ao redor do texto

    ' Construtor. Recebe como parâmetro as propriedades
    ' do form de detalhes.
    Public Sub New(ByVal fnt As Font, ByVal cBg As Color, ByVal cTBg As Color, ByVal cFg As Color, ByVal strA As String, ByVal iBw As Integer)
        Me.New()
        fntDescription = fnt
        cBackground = cBg
        cTextBackground = cTBg
        cForeground = cFg
        strAlignment = strA
        iBorderWidth = iBw
    End Sub

    Private Sub RefreshSample()
        Dim bAmostra As New Bitmap(pbSample.Width, pbSample.Height)
        Dim g As Graphics = Graphics.FromImage(bAmostra)
        Dim strAmostra As String = "Sample"

        ' get size of string
        Dim ptStrLocation As New PointF(0, 0)
        Dim sf As New StringFormat
        sf.FormatFlags = StringFormatFlags.FitBlackBox
        sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoClip
        sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
        ' A pen stroke is centred on its path, so the outer border is inset by half its width to
        ' stay inside the bitmap; for width 3, floor gives 1 and ceiling gives 2.
        Dim iBorderFloorPosition As Integer = CInt(Math.Floor(iBorderWidth / 2))
        Dim iBorderCeilingPosition As Integer = CInt(Math.Ceiling(iBorderWidth / 2))

        Dim sizString As SizeF = g.MeasureString(strAmostra, fntDescription, ptStrLocation, sf)

        g.FillRectangle(New SolidBrush(cBackground), 0, 0, bAmostra.Width, bAmostra.Height)

        If iBorderWidth > 0 Then
            g.DrawRectangle(New Pen(cForeground, iBorderWidth), iBorderFloorPosition, iBorderFloorPosition, bAmostra.Width - iBorderWidth, bAmostra.Height - iBorderWidth)
        End If

        ' desenhando o texto
        Dim iLeft As Integer
        Dim iTop As Integer

        ' calculamos a area e posição que vamos ocupar
        Dim iBorderSize As Integer = Math.Max(1, iBorderWidth)
        iBorderFloorPosition = CInt(Math.Floor(iBorderSize / 2))
        iBorderCeilingPosition = CInt(Math.Ceiling(iBorderSize / 2))
        Const TEXTX As Integer = 8
        Const TEXTY As Integer = 8
        ' The box is the measured text plus one border width on each side; text 100x37 with border
        ' 2 gives 104x41.
        Dim w As Integer = CInt(sizString.Width + iBorderSize * 2)
        Dim h As Integer = CInt(sizString.Height + iBorderSize * 2)
        ' levando em conta o valor x.
        If strAlignment = "Center" Then
            ' With a 432-pixel bitmap and w = 104, (432 - 104 - 16) / 2 = 156, so iLeft = 164,
            ' keeping an 8-pixel margin on both sides.
            iLeft = CInt(TEXTX + Math.Round((bAmostra.Width - w - TEXTX * 2) / 2, 0))
        ElseIf strAlignment = "Right" Then
            ' Right-aligned, iLeft = 8 + 312 = 320, so the box ends 8 pixels from the right edge;
            ' any other alignment string falls through to left.
            iLeft = TEXTX + bAmostra.Width - w - TEXTX * 2
        Else
            iLeft = TEXTX
        End If
        iTop = TEXTY

        ' desenhamos a borda
        Dim pbordercolor As New Pen(cForeground, iBorderSize)
        ' The last point repeats the start one pixel to the right, so the stroke overlaps itself
        ' at the starting corner.
        g.DrawLines(pbordercolor, New Point() {New Point(iLeft + iBorderFloorPosition, iTop + iBorderFloorPosition), New Point(iLeft + w - iBorderCeilingPosition, iTop + iBorderFloorPosition), New Point(iLeft + w - iBorderCeilingPosition, iTop + h - iBorderCeilingPosition), New Point(iLeft + iBorderFloorPosition, iTop + h - iBorderCeilingPosition), New Point(iLeft + iBorderFloorPosition, iTop + iBorderFloorPosition), New Point(iLeft + iBorderFloorPosition + 1, iTop + iBorderFloorPosition)})

        ' The fill starts inside the outline so the border stroke stays visible.
        g.FillRectangle(New SolidBrush(cTextBackground), iLeft + iBorderSize, iTop + iBorderSize, w - iBorderSize * 2, h - iBorderSize * 2)
        g.DrawString(strAmostra, fntDescription, New SolidBrush(cForeground), New PointF(iLeft + iBorderFloorPosition + 1, iTop + iBorderFloorPosition + 1), sf)
        pbordercolor.Dispose()
        g.Dispose()

        ' retornamos a bitmap
        Dim bAnterior As Image = pbSample.Image
        pbSample.Image = bAmostra
        If Not bAnterior Is Nothing Then bAnterior.Dispose()
    End Sub

    ' Botão 'OK'. O form é fechado.
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' The public fields already hold each new choice as it is made, so they keep those values
        ' after Cancel as well; only DialogResult tells the two outcomes apart.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBackgroundColor.Click
        ' Cor do Fundo
        cdColor.Color = cBackground
        If cdColor.ShowDialog = DialogResult.OK Then
            cBackground = cdColor.Color
            RefreshSample()
        End If
    End Sub

    Private Sub btTextBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTextBackgroundColor.Click
        ' Cor do fundo do texto
        cdColor.Color = cTextBackground
        If cdColor.ShowDialog = DialogResult.OK Then
            cTextBackground = cdColor.Color
            RefreshSample()
        End If
    End Sub

    Private Sub btForegroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btForegroundColor.Click
        ' Cor do primeiro plano.
        cdColor.Color = cForeground
        If cdColor.ShowDialog = DialogResult.OK Then
            cForeground = cdColor.Color
            RefreshSample()
        End If
    End Sub

    Private Sub btFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFont.Click
        ' Esta é a parte das fontes.
        Try

            ' O Usuário escolheu?
            If fdDescription.ShowDialog() = DialogResult.OK Then

                ' Ele escolheu sim, isso é legal!
                fntDescription = fdDescription.Font
                ' If the dialog throws for the chosen font, the message is shown and the previous
                ' font is kept.
                RefreshSample()
            End If
        Catch ex As Exception
            ' Oh Não! Um erro de fontes.
            MessageBox.Show("You cannot use this font.", "Font error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cbAlignment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAlignment.SelectedIndexChanged
        strAlignment = CStr(cbAlignment.SelectedItem)
        RefreshSample()
    End Sub

    Private Sub cbBorderWidth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBorderWidth.SelectedIndexChanged
        iBorderWidth = CInt(cbBorderWidth.SelectedItem)
        RefreshSample()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the font and aliagnment info, then display the sample
        fdDescription.Font = fntDescription
        Dim aAlignments() As String = {"Left", "Center", "Right"}
        For Each sAlign As String In aAlignments
            cbAlignment.Items.Add(sAlign)
        Next
        ' Setting SelectedItem raises SelectedIndexChanged, which redraws the sample; a value not
        ' in the list leaves nothing selected and no event is raised.
        cbAlignment.SelectedItem = strAlignment

        Dim aWidths() As Integer = {0, 1, 2, 3}
        For Each iWidth As Integer In aWidths
            cbBorderWidth.Items.Add(iWidth)
        Next
        cbBorderWidth.SelectedItem = iBorderWidth

        RefreshSample()
    End Sub


End Class
