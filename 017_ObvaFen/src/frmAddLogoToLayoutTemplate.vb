' Windows form that adds an image as the company logo to a PDF layout template file, overwriting
' the template in place. The user first picks an image, whose bytes are kept in a shared array,
' and this enables template selection. The chosen template is then test-imported, and only a file
' that imports successfully enables the placement options and Save. Save imports the template
' again, sets the logo placement from the checked radio button and the stored image bytes in its
' footer, and exports it back to the same path.
Imports System.Reflection
Imports AlvaLor
Imports System.IO

Public Class frmAddLogoToLayoutTemplate

    ''' <summary>
    ''' Save and template selection stay disabled until an image is loaded. The text boxes are
    ''' read-only, so their paths come only from the file dialogs.
    ''' </summary>
    Public Sub New()

        ' Dette kald er påkrævet af designeren.
        InitializeComponent()

        ' Tilføj eventuel initialiseringskode efter InitializeComponent-kaldet.
        buttonSave.Enabled = False
        buttonSelectLayoutFile.Enabled = False
        textBoxImageFile.ReadOnly = True
        textBoxLayoutFile.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Holds the raw bytes of the selected image from image selection until Save writes them. It
    ''' stays Nothing until an image is chosen.
    ''' </summary>
    Dim bmpArray() As Byte = Nothing

    ''' <summary>
    ''' Fires when an image is chosen, because the image path is written into this box. Any earlier
    ''' template choice is therefore cleared, and Save stays off until a template is selected again.
    ''' </summary>
    Private Sub textBoxImageFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textBoxImageFile.TextChanged

        textBoxLayoutFile.Text = "Der er ikke valgt en PDF-layoutskabelon."
        buttonSave.Enabled = False
        GroupBox1.Enabled = False

    End Sub

    Private Sub buttonSelectImageFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonSelectImageFile.Click

        Dim sizeLength As Integer
        Dim openFileDialogImageFile As New OpenFileDialog()
        openFileDialogImageFile.Multiselect = False
        openFileDialogImageFile.Filter = "Image Files|*.BMP;*.JPG;*.GIF"

        If (System.Windows.Forms.DialogResult.OK = openFileDialogImageFile.ShowDialog) Then
            textBoxImageFile.Text = openFileDialogImageFile.FileName

            Dim fStreamImageFile As Stream = openFileDialogImageFile.OpenFile

            ' Convert.ToInt32 throws for files longer than Int32.MaxValue bytes. For a 2048-byte
            ' file, the array is resized to indices 0 through 2047.
            sizeLength = Convert.ToInt32(fStreamImageFile.Length)
            ReDim Preserve bmpArray(sizeLength - 1)
            fStreamImageFile.Read(bmpArray, 0, sizeLength)

            fStreamImageFile.Close()

            buttonSelectLayoutFile.Enabled = True
        End If

        ' The bar is reset even when the dialog is cancelled.
        ProgressBar1.Value = 0

    End Sub

    Private Sub buttonSelectLayoutFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSelectLayoutFile.Click

        Dim lastIndex As Integer
        Dim openFileDialogLayoutFile As New OpenFileDialog()
        openFileDialogLayoutFile.Multiselect = False

        ' Indlæser fil:
        Dim str As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Takes the folder of the running assembly, keeping the separator, e.g. C:\App\Client.exe
        ' gives C:\App\templates.
        lastIndex = str.LastIndexOf(IO.Path.DirectorySeparatorChar)
        str = str.Substring(0, lastIndex + 1)
        str = str + "templates"
        openFileDialogLayoutFile.InitialDirectory = str
        openFileDialogLayoutFile.Filter = "Pdf-layoutskabeloner |*.pdft"

        If (System.Windows.Forms.DialogResult.OK = openFileDialogLayoutFile.ShowDialog) Then

            Dim isOk As Boolean = True

            Try
                ' The import only checks that the file is a valid template, and the parsed layout
                ' is discarded. Any exception raised while opening or parsing counts as an invalid
                ' file.
                Using fStreamLayoutFile As FileStream = System.IO.File.Open(openFileDialogLayoutFile.FileName, FileMode.Open)
                    Dim pdfLayout As New AlvaLor.PdfLayout
                    pdfLayout.ImportXml(fStreamLayoutFile)
                End Using
            Catch
                MessageBox.Show("Den valgte fil er ikke en PDF-layoutskabelon", "Advarsel", _
                    MessageBoxButtons.OK)
                isOk = False

            End Try

            If isOk Then

                buttonSave.Enabled = True
                GroupBox1.Enabled = True
                textBoxLayoutFile.Text = openFileDialogLayoutFile.FileName

            End If

        End If

        ProgressBar1.Value = 0

    End Sub

    Private Sub buttonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSave.Click

        Label1.Text = "Skriver"
        Dim pdfLayout As New AlvaLor.PdfLayout

        Me.ProgressBar1.Increment(10)

        ' Save is enabled only after a successful test import, so this box then holds a real
        ' template path rather than the placeholder message.
        Using fStreamLayoutFile As FileStream = System.IO.File.Open(textBoxLayoutFile.Text, FileMode.Open)
            pdfLayout.ImportXml(fStreamLayoutFile)
            Me.ProgressBar1.Increment(20)
        End Using


        ' The placement value is the button's display text, so changing a label changes what gets
        ' stored. RadioButton3 is used whenever neither of the first two is checked.
        If (RadioButton1.Checked) Then
            pdfLayout.Document.Footer.SetCompanyLogoPlacering(RadioButton1.Text)
        ElseIf (RadioButton2.Checked) Then
            pdfLayout.Document.Footer.SetCompanyLogoPlacering(RadioButton2.Text)
        Else
            pdfLayout.Document.Footer.SetCompanyLogoPlacering(RadioButton3.Text)
        End If

        Me.ProgressBar1.Increment(30)

        pdfLayout.Document.Footer.SetCompanyLogoBytes(bmpArray)

        Me.ProgressBar1.Increment(50)

        ' FileMode.Create truncates the existing file, so the template is replaced by the exported
        ' layout.
        Using fStreamLayoutFile As FileStream = System.IO.File.Open(textBoxLayoutFile.Text, FileMode.Create)
            pdfLayout.ExportXml.Save(fStreamLayoutFile)
            Me.ProgressBar1.Increment(75)
        End Using

        ' The increments add up to 285, and ProgressBar.Increment stops at the bar's Maximum.
        Me.ProgressBar1.Increment(100)

        Label1.Text = "Layoutskabelonen er opdateret"

    End Sub


    Private Sub buttonClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Unchecks the other two options and resets the bar, so a changed placement no longer shows
    ''' the previous save as complete.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If (Me.RadioButton1.Checked = True) Then
            RadioButton2.Checked = False
            RadioButton3.Checked = False
            ProgressBar1.Value = 0
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If (RadioButton2.Checked = True) Then
            RadioButton1.Checked = False
            RadioButton3.Checked = False
            ProgressBar1.Value = 0
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        If (RadioButton3.Checked = True) Then
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            ProgressBar1.Value = 0
        End If

    End Sub
End Class
