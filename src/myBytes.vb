''' <summary>
''' Collects strings and bytes into one growing byte array. Each add reallocates and copies the
''' whole buffer, so the cost of adding grows with the total length.
''' </summary>
Public Class myBytes

    'this class is to add different type of data to one byte array
    Private m_Bytes() As Byte 'bytes array object
    Private m_Size As Long 'character size counter

    Public Sub New()
        ' This gives one placeholder element so the first add has an array to Clone. m_Size
        ' stays 0, so the first added byte overwrites the placeholder at index 0.
        ReDim m_Bytes(0) 'eventually first byte is dummy
    End Sub

    ''' <summary>
    ''' Growing by str.Length relies on ASCII giving one byte per character. Characters outside
    ''' 0 to 127 are stored as '?'.
    ''' </summary>
    Public Sub add(ByVal str As String)
        'str is string datatype variable
        'use this function to add string datatype data to bytes
        Dim vNewPos As Long, vIdx As Integer 'vNewPos: is next bytes positio to be add, vIdx: is index of m_Bytes()
        Dim vOldBytesCopy() As Byte 'vOldBytesCopy() will contain characters from before function call 
        Dim vNewBytes() As Byte 'vNewBytes() will contain character from newly added string
        vNewPos = m_Size 'set start position, at starting m_Size=0

        'allocate required buffer 
        m_Size += str.Length

        'allocating temporary buffer
        vOldBytesCopy = m_Bytes.Clone
        'allocating required buffer to internal m_Bytes
        ReDim m_Bytes(0 To m_Size - 1)

        'copy the old value, backup
        Array.Copy(vOldBytesCopy, m_Bytes, vNewPos)

        'add new bytes
        'convert into asci character
        vNewBytes = System.Text.Encoding.ASCII.GetBytes(str)
        For vIdx = 0 To vNewBytes.Length - 1
            m_Bytes(vNewPos) = vNewBytes(vIdx)
            vNewPos += 1
        Next

    End Sub

    Public Sub add(ByVal b As Byte)
        'b is byte datatype variable
        'use this function to add byte datatype data to bytes
        Dim vNewPos As Long 'vNewPos: is next bytes positio to be add
        Dim vOldBytesCopy() As Byte 'vOldBytesCopy() will contain characters from before function call 

        vNewPos = m_Size 'set start position, at starting m_Size=0

        'allocate required buffer 
        m_Size += 1

        'allocating temporary buffer
        vOldBytesCopy = m_Bytes.Clone
        'allocating required buffer to internal m_Bytes
        ReDim m_Bytes(0 To m_Size - 1)

        'copy the old value, backup
        vOldBytesCopy.CopyTo(m_Bytes, 0)

        'add new bytes
        m_Bytes(vNewPos) = b
        vNewPos += 1
    End Sub

    Public Sub add(ByVal bb() As Byte)
        'bb() is byte() datatype variable
        'use this function to add byte() datatype data to bytes
        Dim vNewPos As Long, vIdx As Integer 'vNewPos: is next bytes positio to be add, vIdx: is index of m_Bytes()
        Dim vOldBytesCopy() As Byte 'vOldBytesCopy() will contain characters from before function call 
        vNewPos = m_Size 'set start position, at starting m_Size=0

        'allocate required buffer 
        m_Size += bb.Length

        'allocating temporary buffer
        vOldBytesCopy = m_Bytes.Clone
        'allocating required buffer to internal m_Bytes
        ReDim m_Bytes(0 To m_Size - 1)

        'copy the old value, backup
        Array.Copy(vOldBytesCopy, m_Bytes, vNewPos)

        'add new bytes
        For vIdx = 0 To bb.Length - 1
            m_Bytes(vNewPos) = bb(vIdx)
            vNewPos += 1
        Next

    End Sub

    Public Sub addNull()
        'add null character to end of bytes array
        Dim b As Byte
        b = 0
        ' The zero byte counts toward Length like any other added byte.
        add(b)
    End Sub

    ''' <summary>
    ''' Returns the internal array itself, so writes through it change this object. Before any
    ''' add it holds the single placeholder byte.
    ''' </summary>
    Public Property getBytes() As Byte()
        Get
            Return m_Bytes
        End Get
        Set(ByVal Value As Byte())
            m_Bytes = Value
            m_Size = Value.Length
        End Set
    End Property

    ''' <summary>
    ''' Number of bytes added, or of an array assigned to getBytes. Before either this is 0, while
    ''' getBytes still has one element.
    ''' </summary>
    Public ReadOnly Property Length() As Long
        Get
            Return m_Size
        End Get
    End Property

End Class
