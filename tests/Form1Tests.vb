Imports System.Drawing
Imports System.Windows.Forms
Imports Barcode128
Imports Xunit

''' <summary>
''' Drives Form1 as the start does: the form is created and shown, then the fields are set and
''' Generate Image is clicked. A barcode is read back as the widths of the black and white runs
''' along the top row of the bars, and compared with the Code 128 patterns of its symbol values:
''' start, data, check, stop.
''' </summary>
Public Class Form1Tests

    Private Const StartA As String = "211412" '103
    Private Const StartB As String = "211214" '104
    Private Const StartC As String = "211232" '105
    Private Const StopPattern As String = "2331112"

    ' "It's 4!" in Code B: I 41, t 84, ' 7, s 83, SP 0, 4 20, ! 1; check (104 + 41 + 84*2 + 7*3
    ' + 83*4 + 0*5 + 20*6 + 1*7) mod 103 = 72.
    Private Const ItsFourB As String = StartB & "231311" & "124112" & "122312" & "114212" & "212222" &
        "221231" & "222122" & "122411" & StopPattern

    Private Shared Function ShownForm() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    Private Shared Function Generate(ByVal f As Form1, ByVal code As String, ByVal data As String) As Bitmap
        f.cboCode.SelectedItem = code
        f.txtData.Text = data
        f.Button1.PerformClick()
        Return CType(f.pic1.Image, Bitmap)
    End Function

    ''' <summary>The widths of the runs along the top row of bars, from the left margin to the last bar.</summary>
    Private Shared Function Bars(ByVal img As Bitmap) As String
        Dim isBlack = Function(column As Integer) img.GetPixel(column, 10).R < 128
        Dim last As Integer = img.Width - 1
        While Not isBlack(last)
            last -= 1
        End While
        Dim runs As New System.Text.StringBuilder
        Dim x As Integer = 10
        While x <= last
            Dim start As Integer = x
            Dim black As Boolean = isBlack(x)
            While x <= last AndAlso isBlack(x) = black
                x += 1
            End While
            runs.Append(x - start)
        End While
        Return runs.ToString
    End Function

    ''' <summary>
    ''' Clicks Generate Image, which is to open a modal message box. A timer running inside the
    ''' box's loop collects the box's strings and closes it. The picture must stay as it was.
    ''' </summary>
    Private Shared Function Refusal(ByVal f As Form1, ByVal code As String, ByVal data As String) As List(Of String)
        Dim texts As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If open IsNot f Then
                        For Each fld In open.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                            If fld.FieldType Is GetType(String) Then texts.Add(CStr(fld.GetValue(open)))
                        Next
                        t.Stop()
                        open.Close()
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
        Dim before As Image = f.pic1.Image
        Generate(f, code, data)
        t.Dispose()
        Assert.Same(before, f.pic1.Image)
        Return texts
    End Function

    <Fact>
    Public Sub StartsWithCodeAAndShowData()
        Using f = ShownForm()
            Assert.Equal("CodeA", f.cboCode.Text)
            Assert.True(f.chkShowTextData.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub CodeAUpperCaseDigitsAndPunctuation()
        ' A 33, - 13, 1 17; check (103 + 33 + 13*2 + 17*3) mod 103 = 7.
        Using f = ShownForm()
            Assert.Equal(StartA & "111323" & "122132" & "123221" & "122312" & StopPattern,
                         Bars(Generate(f, "CodeA", "A-1")))
        End Using
    End Sub

    <Fact>
    Public Sub CodeARefusesLowerCase()
        Using f = ShownForm()
            Assert.Contains("Code A data has only Upper case alphabet.", Refusal(f, "CodeA", "Ab"))
        End Using
    End Sub

    <Fact>
    Public Sub CodeBMixedCaseSpacesAndPunctuation()
        Using f = ShownForm()
            Assert.Equal(ItsFourB, Bars(Generate(f, "CodeB", "It's 4!")))
        End Using
    End Sub

    <Fact>
    Public Sub CodeCEvenDigitCount()
        ' 12 and 34; check (105 + 12 + 34*2) mod 103 = 82.
        Using f = ShownForm()
            Assert.Equal(StartC & "112232" & "131123" & "121241" & StopPattern,
                         Bars(Generate(f, "CodeC", "1234")))
        End Using
    End Sub

    <Fact>
    Public Sub CodeCOddDigitCountEndsInCodeB()
        ' 12, 34, Code B 100, then 5 as Code B 21; check (105 + 12 + 34*2 + 100*3 + 21*4) mod 103 = 54.
        Using f = ShownForm()
            Assert.Equal(StartC & "112232" & "131123" & "114131" & "213212" & "311123" & StopPattern,
                         Bars(Generate(f, "CodeC", "12345")))
        End Using
    End Sub

    <Fact>
    Public Sub CodeCRefusesNonDigits()
        Using f = ShownForm()
            Assert.Contains("Code C data has only numeric data.", Refusal(f, "CodeC", "12a4"))
        End Using
    End Sub

    <Fact>
    Public Sub DataTextDrawnOnlyWhileChecked()
        ' Form1 sets an 18 pixel bottom margin; the text goes there, under the bars.
        Dim inkBelowBars = Function(img As Bitmap)
                               For y = img.Height - 18 To img.Height - 1
                                   For x = 0 To img.Width - 1
                                       If img.GetPixel(x, y).R < 128 Then Return True
                                   Next
                               Next
                               Return False
                           End Function
        Using f = ShownForm()
            Assert.True(inkBelowBars(Generate(f, "CodeB", "It's 4!")))
            f.chkShowTextData.Checked = False
            Dim plain = Generate(f, "CodeB", "It's 4!")
            Assert.False(inkBelowBars(plain))
            Assert.Equal(ItsFourB, Bars(plain))
        End Using
    End Sub

    <Fact>
    Public Sub BytesAndMyBytesGiveTheSameSymbolAsText()
        Dim barsOf = Function(setData As Action(Of clsBarcode128))
                         Dim c As New clsBarcode128 With {.StartCode = clsBarcode128.enum_StartCode.CodeB}
                         setData(c)
                         Return Bars(CType(c.getImage, Bitmap))
                     End Function
        ' An empty first add, and an array assigned through getBytes, must leave later adds whole.
        Dim m As New myBytes
        m.add(New Byte() {})
        m.add("It")
        m.add(CByte(39))
        m.add(New Byte() {115, 32, 52, 33})
        Assert.Equal(ItsFourB, barsOf(Sub(c) c.SetData("It's 4!")))
        Assert.Equal(ItsFourB, barsOf(Sub(c) c.SetData(System.Text.Encoding.ASCII.GetBytes("It's 4!"))))
        Assert.Equal(ItsFourB, barsOf(Sub(c) c.SetData(m)))
        Dim n As New myBytes
        n.add("")
        n.getBytes = System.Text.Encoding.ASCII.GetBytes("It's")
        n.add(" 4!")
        Assert.Equal(7, n.Length)
        Assert.Equal(ItsFourB, barsOf(Sub(c) c.SetData(n)))
    End Sub
End Class
