' Reads and writes a sequence CSV file in shift_jis and moves its values between the file and the
' control form frmControl. The two dialog functions return a chosen path, or "" on cancel or
' error, for Open and Save to use. The layout is a header line, then loop count, bit mode index,
' polarity index, data count, that many two-column data rows, and finally a checksum line in hex.
' Save computes the checksum from the form's current values before writing; Open does not read the
' checksum line. Errors are shown in a message box and reported as a False result.
Imports System
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class CSequenceFile
    Protected Const FHead = "AP_SQDATA"
    ''' <summary>
    ''' A file written by Save with 100 data rows has exactly 5 + 100 + 1 = 106 lines, so Open
    ''' rejects anything longer than that.
    ''' </summary>
    Protected Const MaxRows As Integer = 106
    ''' <summary>
    ''' The same encoding is used to read, to write and to turn the header into checksum bytes.
    ''' </summary>
    Protected Const CsvEncoding = "shift_jis"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the selected path, or "" when the user cancels or the dialog throws, so callers
    ''' treat "" as no file.
    ''' </summary>
    Public Function OpenDialog(ByVal initial_directory As String) As String
        Dim Dlg As New OpenFileDialog
        Dim DialogResult As DialogResult
        Try
            '初期表示
            Dlg.FileName = ""
            Dlg.InitialDirectory = initial_directory
            Dlg.Filter = "SequenceData(*.csv)|*.csv|All Files(*.*)|*.*"
            Dlg.FilterIndex = 1
            Dlg.Title = "Open Sequence Data"
            Dlg.RestoreDirectory = True
            Dlg.CheckFileExists = True
            Dlg.CheckPathExists = True
            '起動
            DialogResult = Dlg.ShowDialog
            '後処理
            If DialogResult = Windows.Forms.DialogResult.OK Then
                Return Dlg.FileName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & " OpenFile:Exception", Me.GetType.Assembly.GetName.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The proposed name ends with the current time as yyyyMMdd_HHmmss, and OverwritePrompt makes
    ''' the user confirm before replacing a file; "" again means cancelled.
    ''' </summary>
    Public Function SaveDialog(ByVal initial_directory As String) As String
        Dim Dlg As New SaveFileDialog
        Dim DialogResult As DialogResult
        Try
            '初期表示
            Dlg.FileName = "シーケンス動作データ" & System.DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".csv"
            Dlg.InitialDirectory = initial_directory
            Dlg.Filter = "SequenceData(*.csv)|*.csv|All Files(*.*)|*.*"
            Dlg.FilterIndex = 1
            Dlg.Title = "Save Sequence Data with name"
            Dlg.RestoreDirectory = True
            Dlg.OverwritePrompt = True
            Dlg.CheckPathExists = True
            '起動
            DialogResult = Dlg.ShowDialog
            '後処理
            If DialogResult = Windows.Forms.DialogResult.OK Then
                Return Dlg.FileName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & " SaveFile:Exception", Me.GetType.Assembly.GetName.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Returns True only when the header matched and every data row was read. A file that is too
    ''' long or has the wrong header gives False with no message. Form fields are set before the
    ''' data loop, so a failure partway through leaves the form partly updated.
    ''' </summary>
    Public Function Open(ByVal filename As String) As Boolean
        Dim Flag As Boolean = False
        Try
            ' まずはその内容をすべて取得する 
            Dim encoding As Encoding = Encoding.GetEncoding(CsvEncoding)
            Dim lines() As String = File.ReadAllLines(filename, encoding)
            ' An empty file makes lines(0) throw, which the Catch reports.
            Dim cols() As String = lines(0).Split(New Char() {","c})
            Dim loopnumLines() As String
            Dim bitmodeLines() As String
            Dim polarLines() As String
            Dim datanumLines() As String
            Dim datalines As String
            Dim rows() As String
            Dim rowstat As Integer

            '行数チェック
            If (CSequenceFile.MaxRows >= lines.Length) Then
                ' 内容を１行ずつ取得する 
                rowstat = cols(0).IndexOf(CSequenceFile.FHead)
                ' IndexOf returning 0 means the first cell starts with the header; the header
                ' found later in the cell, or not at all, is rejected.
                If (0 = rowstat) Then
                    loopnumLines = lines(1).Split(New Char() {","c})
                    bitmodeLines = lines(2).Split(New Char() {","c})
                    polarLines = lines(3).Split(New Char() {","c})
                    datanumLines = lines(4).Split(New Char() {","c})
                    'ここまで来れば読込完了とする
                    frmControl.txtLoopNum.Text = loopnumLines(0)
                    frmControl.cmbBitmode.SelectedIndex = Integer.Parse(bitmodeLines(0))
                    frmControl.cmbPolar.SelectedIndex = Integer.Parse(polarLines(0))
                    '内容を１行ずつ取得する
                    For i As Integer = 5 To Integer.Parse(datanumLines(0)) + 5 - 1 Step 1
                        datalines = lines(i)
                        rows = datalines.Split(New Char() {","c})
                        ' Save ends each row with a comma, so "12,1500," splits into three parts
                        ' with an empty last one; rows with any other part count are skipped and
                        ' their slot keeps its old value.
                        If rows.Count = 3 Then
                            ' A trailing decimal part is dropped, so "12.0" becomes "12", which
                            ' the checksum's Long.Parse can accept.
                            frmControl.SeqDataCol0(i - 5) = Regex.Replace(rows(0), "\.[0-9]+$", "")
                            ' The file holds time × 1000, e.g. "1500" is shown as 1.5 in
                            ' dbl_TIME_FORMAT. An empty time, as Save writes an empty cell, stays
                            ' empty.
                            If rows(1) <> "" Then frmControl.SeqDataCol1(i - 5) = (Double.Parse(rows(1)) / 1000).ToString(frmControl.dbl_TIME_FORMAT)
                        End If
                    Next
                    Flag = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & " OpenEditFile:Exception", Me.GetType.Assembly.GetName.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Flag
    End Function

    ''' <summary>
    ''' The row count is Check_Seq_End() + 1, the last used slot index plus one; every line gets a
    ''' trailing comma, matching what Open splits on.
    ''' </summary>
    Public Function Save(ByVal filename As String) As Boolean
        Dim Flag As Boolean = False
        Dim str As String
        Dim sp As String
        Dim i As Integer
        Dim enddatanum As Integer
        sp = ","
        Dim sw As StreamWriter = Nothing
        ' This call is outside the Try, so an exception here reaches the caller instead of the
        ' message box.
        enddatanum = frmControl.Check_Seq_End() + 1
        Try
            Dim encoding As Encoding = encoding.GetEncoding(CsvEncoding)
            ' Summed before the old file is deleted, so a loop count that does not parse leaves it.
            Dim checkSum As Long = CheckSum_FourBytes()
            'ファイルがあるときは削除してから保存
            If File.Exists(filename) Then
                File.Delete(filename)
            End If
            ' 書き込むファイルが既に存在している場合は、上書きする 
            sw = New StreamWriter(filename, True, encoding)
            'ヘッダー
            sw.WriteLine(FHead + sp)
            'ループ回数
            sw.WriteLine(frmControl.txtLoopNum.Text + sp)
            'ビットモード
            sw.WriteLine(frmControl.cmbBitmode.SelectedIndex.ToString + sp)
            '極性
            sw.WriteLine(frmControl.cmbPolar.SelectedIndex.ToString + sp)
            'データ数
            sw.WriteLine(enddatanum.ToString + sp)
            'データ
            For i = 0 To enddatanum - 1 Step 1
                str = ""
                If Not frmControl.SeqDataCol0(i) Is Nothing AndAlso Not (frmControl.SeqDataCol0(i) = "") Then
                    str = str + frmControl.SeqDataCol0(i) + sp
                Else
                    str = str + sp
                End If
                If Not frmControl.SeqDataCol1(i) Is Nothing AndAlso Not (frmControl.SeqDataCol1(i) = "") Then
                    ' Times go back to the ×1000 form, e.g. "1.5" is written as 1500. A time that
                    ' does not parse stops the loop with the file partly written, since the old
                    ' file is already gone.
                    str = str + ((Double.Parse(frmControl.SeqDataCol1(i))) * 1000).ToString + sp
                Else
                    str = str + sp
                End If
                sw.WriteLine(str)
            Next
            'チェックサム
            sw.WriteLine(checkSum.ToString("x") + sp)
            Flag = True
        Catch ex As Exception
            MessageBox.Show(ex.Message & " SaveEditFile:Exception", Me.GetType.Assembly.GetName.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing in Finally flushes and releases the file on success and on error alike.
            If sw IsNot Nothing Then sw.Close()
        End Try
        Return Flag
    End Function

    ''' <summary>
    ''' Sums the header bytes as big-endian four-byte words, then the loop count, both indexes, the
    ''' row count and each row's first column and time × 1000 as integers, keeping only the low 32
    ''' bits.
    ''' </summary>
    Private Function CheckSum_FourBytes() As Long
        Dim encoding As Encoding = encoding.GetEncoding(CsvEncoding)
        Dim checkSum As Long

        Dim i As Integer
        Dim enddatanum As Integer
        enddatanum = frmControl.Check_Seq_End() + 1
        Dim ch As Byte()
        ch = encoding.GetBytes(FHead)
        ' The loop steps i by 4 up to the length inclusive. The 9-byte header adds two full words
        ' at i = 0 and 4, then at i = 8 the shortfall is 3, so the last byte is added on its own.
        For i = 0 To ch.Length Step 4
            If i + 4 > ch.Length Then
                If 1 = i + 4 - ch.Length Then
                    checkSum += ch(i) * 256 * 256 + ch(i + 1) * 256 + ch(i + 2)
                    Exit For
                ElseIf 2 = i + 4 - ch.Length Then
                    checkSum += ch(i) * 256 + ch(i + 1)
                    Exit For
                ElseIf 3 = i + 4 - ch.Length Then
                    checkSum += ch(i)
                    Exit For
                Else
                    Return -1
                End If
            Else
                checkSum += ch(i) * 256 * 256 * 256 + ch(i + 1) * 256 * 256 + ch(i + 2) * 256 + ch(i + 3)
            End If
        Next
        checkSum += Long.Parse(frmControl.txtLoopNum.Text)
        checkSum += frmControl.cmbBitmode.SelectedIndex
        checkSum += frmControl.cmbPolar.SelectedIndex
        checkSum += enddatanum
        For i = 0 To enddatanum - 1 Step 1
            If Not frmControl.SeqDataCol0(i) Is Nothing AndAlso Not (frmControl.SeqDataCol0(i) = "") Then
                ' The first column must be a whole number, otherwise Long.Parse throws and Save
                ' writes nothing.
                checkSum += Long.Parse(frmControl.SeqDataCol0(i))
            End If
            If Not frmControl.SeqDataCol1(i) Is Nothing AndAlso Not (frmControl.SeqDataCol1(i) = "") Then
                ' The product is formatted and parsed as a Long, so a time like 1.2345, giving
                ' 1234.5, throws.
                checkSum += Long.Parse(((Double.Parse(frmControl.SeqDataCol1(i))) * 1000).ToString)
            End If
        Next
        ' The mask keeps the low 32 bits, e.g. &H100000005 becomes 5.
        Return (checkSum And &HFFFFFFFFL)
    End Function
End Class
