' Builds a Code 128 barcode image from the text box when the button is clicked. The combo box
' choice becomes the start code. Code A and Code C text is checked first, then handed to a new
' clsBarcode128 whose bitmap is shown. Rejected text exits before SetData, so the previous image
' stays on screen.
Imports Barcode128.clsBarcode128
Public Class Form1

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Characters above underscore (ASCII 95), a to z among them, are rejected. Empty text returns
    ''' True.
    ''' </summary>
    Private Function IsCodeAData() As Boolean

        'code A data has only Upper case alphabet

        Dim iPtr As Integer
        Dim strData As String
        Dim chVal As Integer

        strData = txtData.Text
        For iPtr = 1 To strData.Length
            chVal = AscW(Mid(strData, iPtr, 1))
            If chVal > 95 Then 'lower case character, or another one Code A lacks
                Return False
            End If
        Next
        Return True
    End Function

    Private Function IsCodeCData() As Boolean

        'code C data has only numeric data

        Dim iPtr As Integer
        Dim strData As String
        Dim chVal As Integer
        Dim b As Boolean = True

        strData = txtData.Text
        ' Empty text skips the loop and returns True. Otherwise the first character outside 48 to
        ' 57 ('0' to '9') stops the scan: "12a4" fails at 'a' (97).
        For iPtr = 1 To strData.Length
            chVal = Asc(Mid(strData, iPtr, 1))
            If chVal < 48 OrElse chVal > 57 Then
                b = False
                Exit For
            End If
        Next
        Return b
    End Function

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ctrl As New clsBarcode128
        Dim Code As String
        With ctrl
            .BottomMargin = 18
            .DisplayTextData = chkShowTextData.Checked

            ' LCase makes the match case-insensitive, so "CodeC" selects "codec". Text matching no
            ' case leaves StartCode at its default CodeA (0) and skips validation.
            Code = LCase(cboCode.Text)

            Select Case Code
                Case "codea"
                    If IsCodeAData() = False Then
                        System.Windows.Forms.MessageBox.Show("Code A data has only Upper case alphabet.")
                        Exit Sub
                    Else
                        .StartCode = enum_StartCode.CodeA
                    End If
                Case "codeb"
                    .StartCode = enum_StartCode.CodeB
                Case "codec"
                    If IsCodeCData() = False Then
                        System.Windows.Forms.MessageBox.Show("Code C data has only numeric data.")
                        Exit Sub
                    Else
                        .StartCode = enum_StartCode.CodeC
                    End If
            End Select

            .SetData(txtData.Text)

            ' The old image is disposed only after the new one is assigned, so the PictureBox
            ' never points at a disposed bitmap and each click frees the previous one.
            Dim oldImage As System.Drawing.Image = pic1.Image
            pic1.Image = ctrl.getImage
            If oldImage IsNot Nothing Then oldImage.Dispose()

        End With

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Gives cboCode a selection before the first click, so Code matches a case.
        cboCode.SelectedIndex = 0
    End Sub

    Private Sub btnBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuyNow.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/prodOrder.html")
    End Sub
End Class
