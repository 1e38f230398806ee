' Converts a comma-separated tile map text file into a binary .bin file beside it, writing either
' one byte or one big-endian 16-bit pair per value. Button1 drives the whole conversion: it reads
' the file, shows the map size, parses each value, adds the shared offset field and range-checks
' the sum before writing. CheckBox1 and CheckBox2 act as an either-or choice of 8-bit or 16-bit
' output, and clicking Label2 sets the offset, so both should be chosen before Button1 is pressed.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Added to every map value in both modes and counted toward the 255 or 65535 limit; it stays 0
    ''' until Label2_Click accepts a new value.
    ''' </summary>
    Dim offset As UInt32 = 0

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim conteudo = My.Computer.FileSystem.ReadAllText(OpenFileDialog1.FileName)
            If conteudo <> "" And Not conteudo.EndsWith(vbLf) Then conteudo &= vbCrLf

            ' Rows are split on CR only, and the piece after the last CR is skipped. A line break
            ' is added above where the file doesn't end with one, so its last row is kept.
            Dim linhas() As String = conteudo.Split(Chr(13))
            ' The X size comes from the first row's comma count only; rows with a different count
            ' are still converted in full.
            Dim colunas() As String = linhas(0).Split(",")
            Label1.Text = "Tamanho do mapa: " _
                        & "X= " & Convert.ToString(UBound(colunas) + 1) & " " _
                        & "Y= " & Convert.ToString(UBound(linhas))
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            ProgressBar1.Step = 1
            ' The row loops below run UBound(linhas) times with one PerformStep each, so the bar
            ' ends exactly at Maximum.
            ProgressBar1.Maximum = UBound(linhas)

            ' An unchecked CheckBox1 selects 16-bit output.
            If (CheckBox1.Checked = True) Then

                Dim mapa8bits As New Generic.List(Of Byte)
                Dim tamanho As Long = -1

                For lin As Integer = 0 To UBound(linhas) - 1
                    'linha por linha
                    colunas = linhas(lin).Split(",")
                    ' Rows after the first begin with the LF left over from CRLF; Convert.ToUInt32
                    ' allows leading whitespace, so that LF does not break parsing.
                    For col As Integer = 0 To UBound(colunas)
                        ' The value is parsed as UInt32 so that values above 255 reach this check
                        ' instead of failing in ToByte.
                        If (Convert.ToUInt32(colunas(col)) + offset) <= 255 Then
                            tamanho += 1
                            mapa8bits.Add(Convert.ToByte(colunas(col)) + offset)
                        Else
                            MsgBox("Um elemento da Matriz excede o tamanho maximo para uma variavel de 8 Bits, utilize ", MsgBoxStyle.Critical)
                            ' Leaving here writes no file and leaves the progress bar visible.
                            Exit Sub
                        End If
                    Next
                    ProgressBar1.PerformStep()
                Next

                Dim destino As String = Path.GetDirectoryName(OpenFileDialog1.FileName) _
                        & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".bin"
                ' False overwrites any existing .bin file of the same name.
                My.Computer.FileSystem.WriteAllBytes(destino, mapa8bits.ToArray, False)

            Else ' operações em 16 BITS

                Dim mapa16bits As New Generic.List(Of UInt16)
                ' tamanho ends as the index of the last value, one less than the count.
                Dim tamanho As Long = -1

                For lin As Integer = 0 To UBound(linhas) - 1

                    'linha por linha
                    colunas = linhas(lin).Split(",")

                    For col As Integer = 0 To UBound(colunas)
                        If (Convert.ToUInt32(colunas(col)) + offset) <= 65535 Then
                            tamanho += 1
                            mapa16bits.Add(Convert.ToUInt16(colunas(col)) + offset)
                        Else
                            MsgBox("Um elemento da Matriz excede o tamanho maximo para uma variavel de 16 Bits", MsgBoxStyle.Critical)
                            Exit Sub
                        End If
                    Next
                    ProgressBar1.PerformStep()

                Next

                ' Upper bound tamanho*2+1 gives two bytes per value: 3 values make tamanho 2,
                ' bound 5, six bytes; an empty map gives bound -1, an empty array.
                Dim vetorbytes(tamanho * 2 + 1) As Byte

                For p = 0 To tamanho
                    ' High byte first. For 0x1234, >>8 gives 0x12; <<8 on the UInt16 drops the
                    ' high byte, giving 0x3400, and >>8 then yields 0x34.
                    vetorbytes(p * 2) = CByte(mapa16bits(p) >> 8)
                    vetorbytes(p * 2 + 1) = CByte((mapa16bits(p) << 8) >> 8)
                Next

                Dim destino As String = Path.GetDirectoryName(OpenFileDialog1.FileName) _
                        & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".bin"
                My.Computer.FileSystem.WriteAllBytes(destino, vetorbytes, False)

            End If

            ' The path is rebuilt the same way as destino in either branch.
            If IO.File.Exists(Path.GetDirectoryName(OpenFileDialog1.FileName) _
                        & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".bin") Then
                MsgBox("Conversão Realizada com sucesso!!!")
                ProgressBar1.Visible = False
            End If

        End If

    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        MaximizeBox = False
    End Sub

    Private Sub CheckBox2_Click(sender As System.Object, e As System.EventArgs) Handles CheckBox2.Click
        ' Keeps exactly one of the two boxes checked, like a radio pair; clicking an already
        ' checked box leaves it checked.
        CheckBox1.Checked = False
        CheckBox2.Checked = True
    End Sub

    Private Sub CheckBox1_Click(sender As System.Object, e As System.EventArgs) Handles CheckBox1.Click
        ' Mirror of CheckBox2_Click, selecting 8-bit output.
        CheckBox1.Checked = True
        CheckBox2.Checked = False
    End Sub

    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click
        Dim inputOffset As String = InputBox("Digite o valor de offset que sera somado a todos os elementos do Tile Map:")
        ' The input must be a plain unsigned integer: TryParse rejects negatives and values beyond
        ' UInt32, and the '.' and ',' checks reject decimals and separators; any other input
        ' leaves offset unchanged.
        If IsNumeric(inputOffset) And UInt32.TryParse(inputOffset, Nothing) And (inputOffset.Contains(".") = False) And (inputOffset.Contains(",") = False) Then
            offset = Convert.ToUInt32(inputOffset)
            Label2.Text = "offset: " & inputOffset
        End If
    End Sub
End Class
