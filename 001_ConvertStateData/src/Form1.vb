Public Class Form1
    ' Provide 2-char postal codes for all states if needed.
    Public StateCodes() As String = New String() {"AL", "AK", "AZ", "AR", "CA", "CO", "CT", "DC", "DE", "FL", "GA", "HI", "ID", "IL", "IN", "IA", "KS", "KY", "LA", _
        "ME", "MD", "MA", "MI", "MN", "MS", "MO", "MT", "NE", "NV", "NH", "NJ", "NY", "NC", "ND", "NM", "OH", "OK", "OR", "PA", "RI", "SC", "SD", "TN", "TX", "UT", "VT", "VA", _
        "WA", "WV", "WI", "WY"}

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Set before the dialogs, so the view starts with this comment line even if no workbook is
        ' loaded. Int32.MaxValue renders as 2147483647.
        rtb.Text = "# " & Int32.MaxValue & vbNewLine


        ' Show the FirstForm
        Dim fm1 As New firstForm
        ' If the chooser is not confirmed, no workbook is opened and only the header line remains.
        If fm1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Initialize
            Dim fname As String = ""

            Dim o As OpenFileDialog = New OpenFileDialog()
            o.Title = "Enter Filename to Load Workspace"

            ' Set to work in current directory
            o.InitialDirectory = CurDir()

            ' Show just Excel docs
            o.Filter = "Excel files (*.xls)|*.xls"
            o.FilterIndex = 1
            ' Restores the process current directory after the dialog closes, so CurDir() gives
            ' the same start folder to the save dialog.
            o.RestoreDirectory = True

            ' Go back to default dir after closing

            ' Show the file open dialog
            If o.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' If the user choose OK button
                fname = o.FileName

                ' If regional data was chosen
                If fm1.SelectionStatus = 0 Then

                    ' Load regional dataset
                    LoadRegionalData.LoadDefaults(rtb, fname)

                Else

                    ' Load demo data
                    Dim ld As LoadDemoData = New LoadDemoData(rtb, fname)

                End If
            Else
                fname = "1.xlsx"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the text view exactly as shown, including any user edits.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' Create and set up a new SaveFileDialog
        Dim s As SaveFileDialog = New SaveFileDialog()
        s.Title = "Enter Filename to Save Data"

        ' Set to work in current directory
        s.InitialDirectory = CurDir()

        ' Settings for files to show
        s.Filter = "IO-SNAP data files (*.dat)|*.dat"
        s.FilterIndex = 1
        s.RestoreDirectory = True

        ' If the user choose OK button
        If s.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim ftext As String = s.FileName

            ' Overwrites an existing file. Using closes and flushes the writer even if writing
            ' throws.
            Using writer As New System.IO.StreamWriter(ftext)

                ' Write input from RichTextBox to file on Disk
                writer.Write(rtb.Text)
            End Using

        End If
    End Sub

End Class
