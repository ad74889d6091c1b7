#Region " Using directives "

Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Data

#End Region

''' <summary>
''' Draws a Code 128 symbol into a new Bitmap, XDimension pixel columns (one by default) per
''' module, in the order start, data, check, stop. Patterns and values come from the embedded
''' Code128.xml table.
''' </summary>
Public Class clsBarcode128
    Implements IDisposable

#Region " Interface  "


    ''' <summary>
    ''' ===================================================================
    ''' Enum defines the supported barcode alignement modes
    ''' ===================================================================
    ''' </summary>  
    ''' <remarks></remarks>
    Public Enum enum_Align
        Left
        Center
        Right
    End Enum

    Public Sub Dispose() Implements IDisposable.Dispose
        Finalize()
    End Sub

#End Region

#Region " Barcode 128 class internals "

    ''' <summary>
    ''' ===================================================================
    ''' Function returns the length of the generated barcode symbol
    ''' in units. One unit is the width of a single bar defined by XDimension.
    ''' Values is double because the length of the symbol format is in decimal multiples of XDimension
    ''' ===================================================================
    ''' </summary>
    ''' <returns>Symbol length</returns>
    ''' <remarks>Used to calculate the image size</remarks>
    Private Function getSymbolLength() As Decimal


        Dim ret As Decimal = 0

        ' Every symbol is 11 modules wide and the stop pattern is 13, so start, check and stop
        ' together add the fixed 35. Code B "ABC" gives 11 * 3 + 35 = 68.
        Select Case Me.m_StartCode

            Case enum_StartCode.CodeA, enum_StartCode.CodeB

                'Length = length of (11 x number of valued data symbols + 35) x bar width
                ret = 11 * m_Data.Length + 35
                ret *= m_XDimension

            Case enum_StartCode.CodeC

                ' Code C "1234" gives 2 pairs, so 2 * 11 + 35 = 57.
                If m_Data.Length Mod 2 = 0 Then

                    'Length = length of (11 x (number of valued data symbols/2 + 2)+ 35) x bar width
                    ret = ((m_Data.Length / 2) * 11 + 35)
                    ret *= m_XDimension

                Else

                    'Length = length of (11 x ((number of valued data symbols-1)/2 +2)+35) x bar width
                    ret = (((m_Data.Length - 1) / 2 + 2) * 11 + 35)
                    ret *= m_XDimension

                End If

        End Select

        Return ret

    End Function

    ''' <summary>
    ''' ========================================================================================
    ''' Method prints generic barcode symbol patterns using black and white bars.
    ''' ========================================================================================
    ''' </summary>
    ''' <param name="g">Graphics object</param>
    ''' <param name="rect">Bar rectangle</param>
    ''' <param name="patt">String of numbers defining the widths of the bars, an even index is always a black bar</param>
    ''' <remarks>The width of the bar is always this.XDimension units of width</remarks>
    Private Sub printPattern(ByVal g As Graphics, ByRef rect As Rectangle, ByVal patt As String)

        ' Pattern digits alternate black and white, starting with black, and each digit is a width
        ' in modules. "211412" is 2+1+1+4+1+2 = 11. patt must not be Nothing, which a failed table
        ' lookup returns, or patt.Length throws.
        Dim CH As String
        Dim iPtr As Integer
        Dim black As Boolean = True

        For iPtr = 1 To patt.Length

            CH = Mid(patt, iPtr, 1)
            ' rect is passed ByRef down to moveNextRect. After this call it sits just past the
            ' last module, so the next pattern continues from there.
            Me.printBar(g, rect, black, Integer.Parse(CH))
            black = Not black

        Next

    End Sub

    ''' <summary>
    ''' ========================================================================================
    ''' Method prints the barcode start code
    ''' ========================================================================================
    ''' </summary>
    ''' <param name="g">Graphics object</param>
    ''' <param name="rect">Bar rectangle</param>
    ''' <remarks>The start code is defined by the enum_StartCode class level variable</remarks>
    Private Sub printStartCode(ByVal g As Graphics, ByRef rect As Rectangle)

        ' The three start patterns pair with the start values 103, 104 and 105 that printCheckChar
        ' uses as its starting sum.
        Select Case Me.m_StartCode
            Case enum_StartCode.CodeA
                Me.printPattern(g, rect, "211412")
            Case enum_StartCode.CodeB
                Me.printPattern(g, rect, "211214")
            Case enum_StartCode.CodeC
                Me.printPattern(g, rect, "211232")
        End Select

    End Sub

    ''' <summary>
    ''' ========================================================================================
    ''' Method prints the generic barcode stop symbol
    ''' ========================================================================================
    ''' </summary>
    ''' <param name="g">Graphics object</param>
    ''' <param name="rect">Bar rectangle</param>
    ''' <remarks>Used always at the end of the symbol</remarks>
    Private Sub printStopCode(ByVal g As Graphics, ByRef rect As Rectangle)

        ' The stop pattern is 13 modules wide (2+3+3+1+1+1+2), which is why the length formula
        ' adds 35 rather than 33.
        Me.printPattern(g, rect, "2331112")

    End Sub


    ''' <summary>
    ''' =================================================================================
    ''' Method loads code 128 data into the module level ds System.Data.DataSet object.
    ''' ds.Tables(Index=0) contains Code 128 definition info
    ''' </summary>
    ''' <remarks>
    ''' The selected code page is selected via the data set table column enum_StartCode.CodeX 
    ''' which is included in each data row of ds.Tables(Index=0)
    ''' </remarks>
    Private Sub getDataSetTable()

        ' Every lookup sets ds back to Nothing after its query, so the XML is read again from the
        ' resource for each character looked up.
        If ds Is Nothing Then
            'Load DataSet from XML file if this has not been done earlier
            ds = New DataSet
            Using xml As System.IO.Stream = Me.GetResource("Code128.xml")
                ds.ReadXml(xml)
            End Using
        End If


    End Sub

    ''' <summary>
    ''' =================================================================================
    ''' Method loads Code128.xml in DataSet
    ''' </summary>
    ''' <param name="filename">Barcode128.Code128.xml</param>
    ''' <returns>System.IO.Stream object</returns>
    ''' <remarks></remarks>
    Private Function GetResource(ByVal filename As String) As System.IO.Stream

        Dim asm As Reflection.Assembly = Me.GetType.Assembly

        ' The name is the assembly name with spaces replaced by underscores, then "." and the
        ' file, e.g. "My App" gives "My_App.Code128.xml". It is compared case-insensitively.
        filename = Replace(asm.GetName.Name, " ", "_") & "." & filename
        Dim resnames() As String = asm.GetManifestResourceNames
        ' If no resource name matches, the loop ends and the function returns Nothing.
        For Each s As String In resnames
            If LCase(s) = LCase(filename) Then
                Return asm.GetManifestResourceStream(s)
            End If
        Next

    End Function

    ''' <summary>
    ''' =================================================================================
    ''' Function scans the Code128 code data table for the ASCII char and 
    '''  the Code128 enum_StartCode.CodeX columns
    ''' to find the required Code 128 barcode pattern or value.
    ''' </summary>
    ''' <param name="ch">The parameter is the Code128 data table key</param>
    ''' <param name="FieldName">Field name within Code128 data table. E.g. "Pattern" or "Value" </param>
    ''' <returns>Required value of FieldName table column in string format</returns>
    ''' <remarks></remarks>
    Private Function getCharValue(ByVal ch As String, ByVal FieldName As String, ByVal Code As enum_StartCode) As String

        Me.getDataSetTable()

        ' The filter column is the enum member name (CodeA, CodeB or CodeC). Single quotes in ch
        ' are doubled so they stay inside the filter literal.
        Dim dr() As DataRow = ds.Tables(0).Select(Code.ToString & " = '" & Replace(ch, "'", "''") & "'")
        ds.Dispose()
        ' The next lookup loads the table again through getDataSetTable.
        ds = Nothing

        If dr.Length = 1 Then

            Return CStr(dr(0)(FieldName))

        ElseIf dr.Length > 1 Then

            ' DataTable string comparison ignores case by default, so a letter can match both its
            ' upper- and lower-case rows. This exact comparison picks the matching row; otherwise
            ' the second row is used.
            If ch = dr(0)(Code.ToString) Then
                Return CStr(dr(0)(FieldName))
            Else
                Return CStr(dr(1)(FieldName))
            End If
        Else

            ' When no row is found the caller gets Nothing.
            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' =================================================================================
    '''  Function scans Code128 table for the ASCII char and the current enum_StartCode value
    ''' and returns the required table row FieldName column value as string
    ''' </summary>
    ''' <param name="ch">Character to search</param>
    ''' <param name="FieldName">Column name</param>
    ''' <returns>Column FieldName cell value</returns>
    ''' <remarks></remarks>
    Private Function getCharValue(ByVal ch As String, ByVal FieldName As String) As String

        Return Me.getCharValue(ch, FieldName, m_StartCode)

    End Function

    ''' <summary>
    ''' =================================================================================
    ''' Function scans the ds.Tables(0) data set table and returns the barcode 128 pattern related
    ''' to the code128Value. The current enum_StartCode.CodeX column is scanned.
    ''' </summary>
    ''' <param name="codeValue">Required code 128 value</param>
    ''' <returns>String containing the required code 128 pattern</returns>
    ''' <remarks></remarks>
    Private Function getPatternWithValue(ByVal codeValue As Integer) As String


        '========================================================================================
        ' Retrieve table containing the Code128 definitions dataset

        Me.getDataSetTable()

        Dim dr() As DataRow
        ' With CheckChar in the range 0 to 102, exactly one row is expected. Zero or several
        ' matches return Nothing.
        dr = ds.Tables(0).Select("value = '" & codeValue & "'")
        ds.Dispose()
        ds = Nothing

        If dr.Length = 1 Then

            'Exactly one match found
            Return CStr(dr(0)("Pattern"))

        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' ========================================================================================
    ''' Method prints the current code128 data
    ''' ========================================================================================
    ''' </summary>
    ''' <param name="g">Graphics object</param>
    ''' <param name="rect">Bar rectangle</param>
    ''' <remarks>Calls printPattern() for each character</remarks>
    Private Sub printData(ByVal g As Graphics, ByRef rect As Rectangle)


        Dim ch As String
        Dim i As Integer
        Dim patt As String

        Select Case Me.m_StartCode

            Case enum_StartCode.CodeA, enum_StartCode.CodeB

                For i = 0 To m_Data.Length - 1

                    ch = Chr(m_Data(i))
                    ' A space is looked up under the key "SP".
                    If ch = " " Then ch = "SP"

                    'Search for the barcode pattern
                    patt = Me.getCharValue(ch, "pattern")

                    'Print the pattern
                    Me.printPattern(g, rect, patt)

                Next

            Case enum_StartCode.CodeC

                Dim Digits As String

                ' Digit pairs are looked up as two-character keys, such as "07", in the CodeC
                ' column.
                Digits = System.Text.Encoding.ASCII.GetString(m_Data)

                '=======================================================================================
                ' Specification: " The last digit is encoded in Code B "

                Dim bLastCodeB As Boolean
                Dim strLastNumber As String

                ' An odd count sets the last digit aside. "12345" prints the pairs "12" and "34",
                ' then the switch to Code B, then "5" in Code B. This matches the odd branch of
                ' getSymbolLength.
                If Digits.Length Mod 2 = 0 Then
                    bLastCodeB = False
                Else
                    bLastCodeB = True
                    strLastNumber = Mid(Digits, Digits.Length)
                    Digits = Left$(Digits, Digits.Length - 1)
                End If

                While Digits.Length > 0

                    ' Get the pattern for the first digit pair
                    patt = getCharValue(Left$(Digits, 2), "pattern")

                    'Print the pattern
                    Me.printPattern(g, rect, patt)

                    If Digits.Length > 2 Then
                        Digits = Mid(Digits, 3)
                    Else
                        Digits = ""
                    End If

                End While

                ' "114131" is the switch-to-Code-B symbol. printCheckChar weights it with the
                ' value 100 at its own position.
                If bLastCodeB Then

                    'Print the switch to Code B pattern
                    Me.printPattern(g, rect, "114131")

                    ' Get the pattern for the odd digit
                    patt = Me.getCharValue(strLastNumber, "pattern", enum_StartCode.CodeB)

                    'Print the odd digit
                    Me.printPattern(g, rect, patt)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' ========================================================================================
    ''' Method prints the check char defined sequence
    ''' ========================================================================================
    ''' </summary>
    ''' <param name="g">Graphics object</param>
    ''' <param name="rect">Bar rectangle</param>
    ''' <remarks>Calls printPattern() for the check char</remarks>
    Private Sub printCheckChar(ByVal g As Graphics, ByRef rect As Rectangle)

        '==============================================================================================
        ' Create the check char
        ' The departure total value is always the symbol start code value
        ' The check char values are sequenced according to theur position in the program code

        Dim Position As Integer = 1
        ' The checksum is the start value plus each symbol value times its position counted from
        ' 1, taken mod 103, so the result is 0 to 102. Code C "1234" gives 105 + 12 * 1 + 34 * 2 =
        ' 185, and 185 mod 103 = 82.
        Dim ch As String
        Dim patt, Digits As String
        Dim CheckValue As Long
        Dim LastNumber As String
        Dim iPtr, _CodeValue, CheckChar As Integer
        Dim bLastCodeB As Boolean

        Select Case m_StartCode

            Case enum_StartCode.CodeA

                ' Code A and Code B differ only in this start value. Each data byte is weighted by
                ' its position.
                CheckValue = 103

                For iPtr = 0 To m_Data.Length - 1

                    ch = Chr(m_Data(iPtr))
                    _CodeValue = CInt(Me.getCharValue(ch, "value"))
                    CheckValue += (_CodeValue * Position)
                    Position += 1

                Next

                CheckChar = CheckValue Mod 103

                'Search for the barcode pattern
                patt = Me.getPatternWithValue(CheckChar)

                'Print the pattern
                Me.printPattern(g, rect, patt)


            Case enum_StartCode.CodeB

                CheckValue = 104

                For iPtr = 0 To m_Data.Length - 1
                    ch = Chr(m_Data(iPtr))
                    _CodeValue = CInt(Me.getCharValue(ch, "value"))
                    CheckValue += (_CodeValue * Position)
                    Position += 1
                Next

                CheckChar = CheckValue Mod 103

                'Search for the barcode pattern
                patt = Me.getPatternWithValue(CheckChar)

                'Print the pattern
                Me.printPattern(g, rect, patt)

            Case enum_StartCode.CodeC

                CheckValue = 105

                Digits = System.Text.Encoding.ASCII.GetString(m_Data)

                '=======================================================================================
                ' The last digit is encoded in Code B "

                If Digits.Length Mod 2 = 0 Then
                    bLastCodeB = False
                Else
                    bLastCodeB = True
                    LastNumber = Mid(Digits, Digits.Length)
                    Digits = Left$(Digits, Digits.Length - 1)
                End If

                While Digits.Length > 0

                    ' A Code C pair's value is the two-digit number itself, 0 to 99, so pairs need
                    ' no table lookup.
                    _CodeValue = Integer.Parse(Left$(Digits, 2))

                    ' CheckValue = Code Value * position in code
                    CheckValue += (_CodeValue * Position)
                    Position += 1

                    If Digits.Length > 2 Then
                        Digits = Mid(Digits, 3)
                    Else
                        Digits = ""
                    End If

                End While

                ' For an odd count, the switch symbol adds 100 at the next position and the last
                ' digit adds its Code B value at the position after that. For "12345": 185 + 100 *
                ' 3 = 485, then the digit's value times 4 is added.
                If bLastCodeB Then

                    _CodeValue = CInt(getCharValue(LastNumber, "value", enum_StartCode.CodeB))

                    'check position + 100 for code start
                    CheckValue += (100 * Position)
                    Position += 1

                    ' CheckValue = Code Value * position in code
                    CheckValue += (_CodeValue * Position)

                End If


                CheckChar = CheckValue Mod 103

                'Search for the barcode pattern
                patt = Me.getPatternWithValue(CheckChar)

                'Print the pattern
                Me.printPattern(g, rect, patt)

        End Select

    End Sub

    ''' <summary>
    '''  =================================================================================
    '''  Method prints a defined number of black or white bars.
    ''' Each then bar is moved one unit to the right of the preceeding bar
    ''' </summary>
    ''' <param name="g">Graphics object</param>
    ''' <param name="Rect">Bar rectangle</param>
    ''' <param name="IsBlack">Defines if the bars are black or white</param>
    ''' <param name="iCount">Defines the number of bars</param>
    ''' <remarks></remarks>
    Private Sub printBar(ByVal g As Graphics, ByRef Rect As Rectangle, ByVal IsBlack As Boolean, Optional ByVal iCount As Integer = 1)
        Dim br As Brush

        ' White modules are only skipped over, never painted. getImage clears the bitmap to white
        ' before any drawing. An iCount of 0 or less draws and moves nothing.
        If IsBlack Then
            br = System.Drawing.Brushes.Black
        Else
            br = System.Drawing.Brushes.White
        End If

        While iCount >= 1
            If IsBlack = True Then g.FillRectangle(br, Rect)
            Me.moveNextRect(Rect)
            iCount -= 1
        End While

    End Sub

    ''' <summary>
    ''' =================================================================================
    ''' The function moves the rectangle one unit to right
    ''' for the next bar to be drawn
    ''' </summary>
    ''' <param name="Rect">System.Drawing.Rectangle object</param>
    ''' <remarks>Each bar is always this.XDimension wide</remarks>
    Private Sub moveNextRect(ByRef Rect As Rectangle)

        ' Advances XDimension pixels, the same as the rect width, so modules touch with no gap or
        ' overlap.
        Dim P As Point
        P = Rect.Location
        P.X += m_XDimension
        Rect.Location = P

    End Sub

    ''' <summary>
    ''' =================================================================================
    ''' Method prints the barcode data text to the image
    ''' </summary>
    ''' <param name="g">Graphics object</param>
    ''' <param name="rect">Barcode text rectangle</param>
    ''' <remarks></remarks>
    Private Sub DrawText(ByVal g As Graphics, ByVal rect As RectangleF)

        Dim sf As StringFormat = New StringFormat
        Select Case Me.m_TextAlignment
            Case enum_Align.Left
                sf.Alignment = StringAlignment.Near
                sf.LineAlignment = StringAlignment.Near
            Case enum_Align.Center
                sf.Alignment = StringAlignment.Center
                ' LineAlignment follows the same choice, so Left also puts the text at the top of
                ' its box and Right at the bottom.
                sf.LineAlignment = StringAlignment.Center
            Case enum_Align.Right
                sf.Alignment = StringAlignment.Far
                sf.LineAlignment = StringAlignment.Far
        End Select
        ' The text shown is m_Data decoded as ASCII, so bytes above 127 appear as '?'.
        Dim s As String = System.Text.Encoding.ASCII.GetString(m_Data)
        Dim f As Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Pixel)
        g.DrawString(s, f, System.Drawing.Brushes.Black, rect, sf)
        f.Dispose()
        sf.Dispose()

    End Sub

#End Region

#Region " Barcode 128 class interface "

    ''' <summary>
    ''' ================================================================================
    ''' Class implements a generic barcode 128 bitmat image which contains a Code128 barcode
    ''' </summary>
    ''' <remarks></remarks>

    ''' <summary>
    ''' ================================================================================
    ''' Generic barcode 128 start code definitions
    ''' ================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enum_StartCode
        ''' <summary>
        ''' These member names are used as DataTable column names in getCharValue through ToString.
        ''' They must match the column names in Code128.xml.
        ''' </summary>
        CodeA = 0
        CodeB = 1
        CodeC = 2
    End Enum
    Private m_StartCode As enum_StartCode

    ''' <summary>
    ''' ================================================================================
    ''' Width of the smallest bar unit
    ''' 
    ''' ================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Private m_XDimension As Integer = 1

    ''' <summary>
    ''' ================================================================================
    ''' Margin areas
    ''' ================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TopMargin As Integer = 10
    Private m_LeftMargin As Integer = 10
    Private m_RightMargin As Integer = 10
    ''' <summary>
    ''' The text is placed from 3 to 9 pixels below the bars. A bottom margin under 9 pushes part of
    ''' that area past the image edge.
    ''' </summary>
    Private m_BottomMargin As Integer = 10

    ''' <summary>
    ''' ================================================================================
    ''' If true the text for the barcode data is printed below the barcode
    ''' It is placed in the bottom margin
    ''' ================================================================================
    ''' </summary>
    ''' <remarks>Default is true</remarks>
    Private m_DisplayTextData As Boolean = True

    ''' <summary>
    ''' ================================================================================
    ''' The aligment of the barcode data text
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TextAlignment As enum_Align = enum_Align.Center

    ''' <summary>
    ''' ================================================================================
    ''' The data to be encoded in the barcode code
    ''' ================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Data() As Byte

    ''' <summary>
    ''' ================================================================================
    ''' Dataset and datatable object where the code 128 table in XMl format is loaded
    ''' ================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Private ds As DataSet = Nothing


    ''' <summary>
    ''' ====================================================================================
    ''' Sets the code 128 character string to be encoded in bytes() for the barcode
    ''' ====================================================================================
    ''' </summary>
    ''' <param name="strData">String data to be encoded in the barcode image</param>
    ''' <remarks></remarks>
    Public Sub SetData(ByVal strData As String)

        'convert into asci character
        m_Data = System.Text.Encoding.ASCII.GetBytes(strData)

    End Sub

    ''' <summary>
    ''' ====================================================================================
    ''' Sets the code 128 byte array to be encoded for the barcode
    ''' ====================================================================================
    ''' </summary>
    ''' <param name="bData">Byte array data to be encoded in the barcode image</param>
    ''' <remarks></remarks>
    Public Sub SetData(ByVal bData() As Byte)
        ' Clone copies the array, so later changes to bData do not reach the barcode.
        m_Data = bData.Clone
    End Sub

    ''' <summary>
    ''' ====================================================================================
    ''' Sets the code 128 mybytes object to be encoded for the barcode
    ''' ====================================================================================
    ''' </summary>
    ''' <param name="mybData">MyBtyes object data to be encoded in the barcode image</param>
    ''' <remarks></remarks>
    Public Sub SetData(ByVal mybData As myBytes)
        ' This shares the array myBytes holds now. Later add calls give myBytes a new array and
        ' are not seen here, but direct writes through getBytes are. A myBytes with nothing added
        ' contributes its single zero byte.
        m_Data = mybData.getBytes
    End Sub
    ''' <summary>
    ''' ==============================================================================================
    ''' Function creates the barcode bitmap object and the barcode image in it using the instructions
    ''' issued by the various interface methods.
    ''' </summary>
    ''' <returns>Image object containing the barcode 128 bitmap</returns>
    ''' <remarks></remarks>
    Public Function getImage() As System.Drawing.Image

        'Width of barcode image
        Dim w As Integer = getSymbolLength() + m_LeftMargin + m_RightMargin

        'Hight of the barcode image = 15% of width + top and boddom margin
        Dim h As Integer = (w * 0.15) + m_TopMargin + m_BottomMargin

        '======================================================================================
        'Create the image bitmap object
        Dim bmp As Bitmap = New Bitmap(w, h)

        ' With default margins and Code B "ABC": w = 68 + 10 + 10 = 88 and h = 13 (from 13.2
        ' rounded) + 10 + 10 = 33, so the bars are 13 pixels tall. m_Data must be set through
        ' SetData before this is called.
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' This must come before drawing, because printBar paints only black modules and relies on
        ' this white fill.
        g.Clear(Color.White)

        'Define bar rectangle
        Dim rect As Rectangle = New Rectangle(m_LeftMargin, m_TopMargin, m_XDimension, h - m_TopMargin - m_BottomMargin)

        'Define text string
        Dim rectext As RectangleF = New RectangleF(0, h - m_BottomMargin + 3, w, 6)

        '=======================================================================================
        ' Print the three teh Bar Code B pattern areas
        Me.printStartCode(g, rect)
        ' rect is passed ByRef through all four calls and carries the x position from one part to
        ' the next. This call order is therefore the left-to-right order in the image.
        Me.printData(g, rect)
        Me.printCheckChar(g, rect)
        Me.printStopCode(g, rect)

        If m_DisplayTextData Then
            'Prints the barcode data to the image bottom text area
            Me.DrawText(g, rectext)
        End If

        ' Only the Graphics is released. The caller owns the returned bitmap.
        g.Dispose()

        Return bmp

    End Function


#End Region

#Region " Properties "

    ''' <summary>
    ''' ====================================================================================
    ''' This Enum is used to set the code page in the m_StartCode variable
    ''' The value of m_StartCode affects on how the data is interpreted and imaged
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property StartCode() As enum_StartCode
        Get
            Return m_StartCode
        End Get

        Set(ByVal Value As enum_StartCode)
            m_StartCode = Value
        End Set
    End Property

    ''' <summary>
    ''' ====================================================================================
    ''' Defines the barcode 128 bar width in units
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property XDimension() As Integer
        Get
            Return m_XDimension
        End Get
        Set(ByVal Value As Integer)
            m_XDimension = Value
        End Set
    End Property

    ''' <summary>
    ''' ====================================================================================
    ''' Barcode top margin areas in units
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property TopMargin() As Integer
        Get
            Return m_TopMargin
        End Get
        Set(ByVal Value As Integer)
            m_TopMargin = Value
        End Set
    End Property

    ''' <summary>
    ''' ====================================================================================
    ''' Barcode left margin area in units
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LeftMargin() As Integer
        Get
            Return m_LeftMargin
        End Get
        Set(ByVal Value As Integer)
            m_LeftMargin = Value
        End Set
    End Property

    ''' <summary>
    ''' ====================================================================================
    ''' Barcode right margin area in units
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property RightMargin() As Integer
        Get
            Return m_RightMargin
        End Get
        Set(ByVal Value As Integer)
            m_RightMargin = Value
        End Set
    End Property

    ''' <summary>
    ''' ====================================================================================
    ''' Barcode bottom margin area in units
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property BottomMargin() As Integer
        Get
            Return m_BottomMargin
        End Get
        Set(ByVal Value As Integer)
            m_BottomMargin = Value
        End Set
    End Property

    ''' <summary>
    ''' ====================================================================================
    ''' Barcode data text display option
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DisplayTextData() As Boolean
        Get
            Return m_DisplayTextData
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayTextData = Value
        End Set
    End Property

    ''' <summary>
    ''' ====================================================================================
    ''' The aligment of the barcode data text
    ''' ====================================================================================
    ''' </summary>
    ''' <remarks></remarks>
    Public Property TextAlignment() As enum_Align
        Get
            Return m_TextAlignment
        End Get
        Set(ByVal Value As enum_Align)
            m_TextAlignment = Value
        End Set
    End Property

#End Region


End Class
