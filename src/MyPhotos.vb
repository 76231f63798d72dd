' Shows up to seven photos of one numbered subject on a form, each fetched from an address built
' as Photos_Dir plus the number plus a letter A to G and ".JPG". INIID must store the number
' before the form loads. The Load handler then parses it into the shared nSubjectNum, shows one
' toolbar button for each letter whose file Web_Exist reports, and displays photo A. Each button
' click reloads its letter's photo through GetImageFromURL, which downloads and decodes it, and
' disposes the image it replaces. When a photo is not found, a logo from Logos_Dir is shown with a
' message instead.
Namespace GalneNia
Public Class MyPhotos
    ''' <summary>
    ''' Holds the raw subject number as text. It stays empty until INIID is called, and Load
    ''' converts it with CInt.
    ''' </summary>
    Private _myEDS As String = ""
    ''' <summary>
    ''' Must run before the form is shown, because Load reads the stored text at that point.
    ''' </summary>
    Public Sub INIID(ByVal ID As String)
        Me._myEDS = ID
    End Sub

    Private Sub MyPhotos_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim fotoPath As String

        ' CInt raises an exception when the text is empty or not numeric, so Load needs a prior
        ' INIID call with a number. The result goes into nSubjectNum, which the click handlers
        ' share and use to rebuild their paths.
        nSubjectNum = CInt(_myEDS)
        ' Paths are plain concatenation. For ID "42" this gives Photos_Dir followed by "42A.JPG",
        ' so Photos_Dir must end with its own separator.
        fotoPath = Photos_Dir & nSubjectNum.ToString & "A.JPG"
        Me.Text = "EDS:" & Photos_Dir & nSubjectNum
        ' Button N is shown only when the photo with the Nth letter exists. A subject with files A
        ' to C shows buttons 1 to 3 and hides 4 to 7.
        If Web_Exist(fotoPath) Then
            ToolStripButton1.Visible = True
        Else
            ToolStripButton1.Visible = False
        End If
        If Web_Exist(Photos_Dir & nSubjectNum & "B.JPG") Then
            ToolStripButton2.Visible = True
        Else
            ToolStripButton2.Visible = False
        End If
        If Web_Exist(Photos_Dir & nSubjectNum & "C.JPG") Then
            ToolStripButton3.Visible = True
        Else
            ToolStripButton3.Visible = False
        End If
        If Web_Exist(Photos_Dir & nSubjectNum & "D.JPG") Then
            ToolStripButton4.Visible = True
        Else
            ToolStripButton4.Visible = False
        End If
        If Web_Exist(Photos_Dir & nSubjectNum & "E.JPG") Then
            ToolStripButton5.Visible = True
        Else
            ToolStripButton5.Visible = False
        End If
        If Web_Exist(Photos_Dir & nSubjectNum & "F.JPG") Then
            ToolStripButton6.Visible = True
        Else
            ToolStripButton6.Visible = False
        End If
        If Web_Exist(Photos_Dir & nSubjectNum & "G.JPG") Then
            ToolStripButton7.Visible = True
        Else
            ToolStripButton7.Visible = False
        End If
        ' Photo A is loaded on opening through the same existence check used for button 1, which
        ' is repeated here.
        If Web_Exist(Photos_Dir & nSubjectNum & "A.JPG") Then
            ' The old image is kept until the new one is assigned, so the PictureBox never holds a
            ' disposed image while painting.
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "A.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            ' The logo file is read from local disk with FromFile, not downloaded.
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEXLogo.jpg")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for a blank url or for any failure, after showing the error text. Callers
    ''' assign that result directly, which leaves the PictureBox empty.
    ''' </summary>
    Private Function GetImageFromURL(url As String) As Image

        Dim result As Image = Nothing
        Try
            If Not String.IsNullOrWhiteSpace(url) Then
                ' Leading and trailing spaces are trimmed before the request, since the address is
                ' built by concatenation.
                Dim request = System.Net.WebRequest.Create(url.Trim())
                Using response = request.GetResponse()
                    Using stream = response.GetResponseStream()
                        ' The decoded image is copied into a new Bitmap because an image made by
                        ' FromStream needs its stream open for its whole lifetime. The Using
                        ' blocks close the stream and response on exit.
                        Using decoded = System.Drawing.Image.FromStream(stream)
                            result = New Bitmap(decoded)
                        End Using
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The message shows the fixed text, then a blank line from vbCrLf used twice through
            ' {0}, then the exception message.
            MessageBox.Show(String.Format("An error occurred:{0}{0}{1}", vbCrLf, ex.Message), "Exception Thrown", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return result

    End Function

    Private Sub MyPhotos_unUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
    End Sub


    Private Sub MyPhotos_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' All seven click handlers follow one pattern and differ only in the letter: button 1 loads A,
    ''' button 2 loads B, and so on up to button 7 and G. Each one checks existence again on click
    ''' instead of relying on the button being visible.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If Web_Exist(Photos_Dir & nSubjectNum & "A.JPG") Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "A.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEX.JPG")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If Web_Exist(Photos_Dir & nSubjectNum & "B.JPG") Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "B.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEX.JPG")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Web_Exist(Photos_Dir & nSubjectNum & "C.JPG") Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "C.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEX.JPG")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Same flow as button 1, with the letter D, which is the fourth letter and matches button
        ' 4.
        If Web_Exist(Photos_Dir & nSubjectNum & "D.JPG") Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "D.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEX.JPG")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If Web_Exist(Photos_Dir & nSubjectNum & "E.JPG") Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "E.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEX.JPG")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        If Web_Exist(Photos_Dir & nSubjectNum & "F.JPG") Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "F.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEX.JPG")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub

    ''' <summary>
    ''' This handler also runs on DoubleClick of button 7, the only button wired to both events.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, ToolStripButton7.DoubleClick
        If Web_Exist(Photos_Dir & nSubjectNum & "G.JPG") Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = GetImageFromURL(Photos_Dir & nSubjectNum & "G.JPG")
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(Logos_Dir & "DORVANEX.JPG")
            MsgBox("No Picture available for outlet " & nSubjectNum)
        End If
    End Sub
End Class
End Namespace
