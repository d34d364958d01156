Imports System.IO

Public Class CfgFile
#Region " - Declarations of Variables - "
    ''' <summary>
    ''' Entries are a value type, so List.Find returns an all-default entry with Name Nothing when
    ''' no key matches. Every lookup below tests Name Is Nothing for that reason. A comment entry
    ''' has Name "" and Comment set, while a key entry leaves Comment as Nothing.
    ''' </summary>
    Private Structure CFGStructure
        Dim Name As String
        Dim Value As String
        Dim Comment As String
    End Structure
    ''' <summary>
    ''' Selects how GetKeyValue converts the stored text.
    ''' </summary>
    <Flags()> Enum Types As Int16
        Strings = 0
        ArraysList = 1
        Shorts = 2
        Integers = 3
        Longs = 4
        Booleans = 5
    End Enum
    Private _cfgList As New List(Of CFGStructure)
    Private _cfgFile As String
    Private _cfgFileEncoding As Text.Encoding
    Private _totalkeys As Integer = 0
    Private _tostring As New Text.StringBuilder
    Private _useformats As Boolean = False
    ''' <summary>
    ''' Column width that key names are padded to when UseFormats is on.
    ''' </summary>
    Private _useformatsnum As Int16 = 20
#End Region
#Region " - Options - "
    Public WriteOnly Property UseFormats As Boolean
        Set(ByVal value As Boolean)
            _useformats = value
        End Set
    End Property
    Public WriteOnly Property UseFormatsNum As Int16
        Set(ByVal value As Int16)
            _useformatsnum = value
        End Set
    End Property
#End Region
#Region " - Helper Methods - "
    ''' <summary>
    ''' Pads with trailing spaces up to num characters and returns longer strings unchanged.
    ''' Example: "Size" with num 20 gets 16 spaces, so the line is written as "Size" plus 16 spaces
    ''' plus " = 800x600".
    ''' </summary>
    Private Function FormatString(ByVal str As String, ByVal num As Int16) As String
        Dim ret As String = str
        While (ret.Length < num)
            ret &= " "
        End While
        Return ret
    End Function
    ''' <summary>
    ''' Reverse of AddKeyArrayList. It splits on "|" and drops blank items, but items keep their own
    ''' spaces: " a | |b" gives "a " and "b".
    ''' </summary>
    Private Function SplitStringToArrayList(ByVal str As String) As ArrayList
        Dim ret As New ArrayList
        Dim tobeparsed As String = str.Trim
        For Each st As String In tobeparsed.Split("|")
            If Not st.Trim = "" Then
                ret.Add(st)
            End If
        Next st
        Return ret
    End Function
#End Region
#Region " - Key Lookup - "
    Public ReadOnly Property TotalKeys As Integer
        Get
            Return _totalkeys
        End Get
    End Property
    ''' <summary>
    ''' Holds only the lines read by Load. Later AddKey, SetKeyValue or DeleteKey calls do not
    ''' change this text.
    ''' </summary>
    Public Function ToString() As String
        Return _tostring.ToString
    End Function
    ''' <summary>
    ''' Exact, case-sensitive match, unlike GetKeyValue, which ignores case and surrounding spaces.
    ''' </summary>
    Private Function FoundKeyName(ByVal keyname As String) As Boolean
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStructure) CFGStructure.Name = keyname)
        If Not struct.Name Is Nothing Then Return True
        Return False
    End Function
#End Region
#Region " - Sub: New - "
    ''' <summary>
    ''' Initializes a new instance of the 'CfgFile' class.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region
#Region " - Overload: New - "
    ''' <summary>
    ''' Initializes a new instance of the 'CfgFile' class.
    ''' </summary>
    ''' <param name="inputfile">Specifies the configuration file path to be read.</param>
    ''' <param name="fileencoding">Specifies the configuration file text encoding.</param>
    Public Sub New(ByVal inputfile As String, ByVal fileencoding As Text.Encoding)
        Me._cfgFile = inputfile
        Me._cfgFileEncoding = fileencoding
    End Sub
#End Region
#Region " - Sub: Load - "
    ''' <summary>
    ''' Get all keyname(s) and it's value(s) [if any] from a configuration file. It will ignore blank or invalid keyname(s), value(s) and comment(s).
    ''' </summary>
    ''' <remarks>
    ''' Valid key format is "keyname=value".
    ''' Valid comment format is "#comment".
    ''' </remarks>
    Public Sub Load()
        ' A missing file is not an error, and the list simply stays as it was.
        If File.Exists(_cfgFile) Then
            Try
                Dim strRawData As String = File.ReadAllText(_cfgFile, _cfgFileEncoding)
                ' Each piece is trimmed next, which also strips any line-break character left over
                ' from the split.
                For Each sLine As String In strRawData.Split(vbLf)
                    ' A malformed line is skipped on its own without stopping the rest of the
                    ' load.
                    Try
                        sLine = sLine.Trim
                        ' Lines starting with "#" are skipped, so comments in the file are never
                        ' loaded and are not written by the next Save unless added again with
                        ' AddComment.
                        If Not sLine = "" AndAlso sLine.Length > 1 AndAlso Not sLine.StartsWith("#") AndAlso sLine.Contains("=") Then
                            Dim ParsedKeyName As String = sLine.Split("=")(0).Trim
                            ' The value is everything after the first "=", so it may hold "=" itself.
                            Dim ParsedKeyValue As String = sLine.Substring(sLine.IndexOf("=") + 1).Trim
                            ' When a key appears more than once, the first occurrence wins. This
                            ' also holds when Load runs again on a list that is already filled.
                            If Not FoundKeyName(ParsedKeyName) Then
                                _cfgList.Add(New CFGStructure With {.Name = ParsedKeyName, .Value = ParsedKeyValue})
                                If _useformats Then
                                    _tostring.Append(FormatString(ParsedKeyName, _useformatsnum)).Append(" = ").Append(ParsedKeyValue).AppendLine()
                                Else
                                    _tostring.Append(ParsedKeyName).Append("=").Append(ParsedKeyValue).AppendLine()
                                End If
                                ' Counts only keys taken in by Load, not those added later.
                                _totalkeys += 1
                            End If
                        End If
                    Catch : End Try
                Next sLine
            Catch ex As Exception
                ' Keys parsed before the failure stay in the list.
                MessageBox.Show("An error occurred while loading the configuration file:" & vbNewLine & ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
#End Region
#Region " - Sub: Save - "
    ''' <summary>
    ''' Save all keyname(s) and it's value(s) in a structured format.
    ''' </summary>
    ''' <remarks>
    ''' Comment(s) are written in the format "#comment".
    ''' The format for keyname(s) is "keyname=value".
    ''' IMPORTANT: It will DELETE all keyname(s) and data INSIDE the configuration file, then replace it with the newer ones.
    ''' This method safely catches any error(s) during the process.
    ''' </remarks>
    Public Sub Save()
        Try
            Dim outputstr As New Text.StringBuilder
            ' The banner lines start with "#", so Load ignores them when the file is read back.
            outputstr.AppendLine("#================================================================#")
            outputstr.AppendLine("#                         Configurations                         #")
            outputstr.AppendLine("#================================================================#")
            For Each struct As CFGStructure In _cfgList
                ' In VB a Nothing string equals "", so key entries, whose Comment is Nothing, take
                ' the key branch.
                If Not struct.Comment = "" Then
                    outputstr.Append("#").Append(struct.Comment).AppendLine()
                Else
                    If _useformats Then
                        outputstr.Append(FormatString(struct.Name, _useformatsnum)).Append(" = ").Append(struct.Value).AppendLine()
                    Else
                        outputstr.Append(struct.Name).Append("=").Append(struct.Value).AppendLine()
                    End If
                End If
            Next struct
            outputstr.Append("#================================================================#")
            ' Replaces the whole file, writing entries in list order.
            File.WriteAllText(_cfgFile, outputstr.ToString(), _cfgFileEncoding)
        Catch ex As Exception
            MessageBox.Show("An error occurred while saving the configuration file:" & vbNewLine & ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region " - Sub: AddComment - "
    ''' <summary>
    ''' Insert comment(s).
    ''' </summary>
    ''' <param name="comment">Specifies the comment to be inserted.</param>
    Public Sub AddComment(ByVal comment As String)
        _cfgList.Add(New CFGStructure With {.Name = "", .Value = "", .Comment = comment})
    End Sub
#End Region
#Region " - Sub: AddKey - "
    ''' <summary>
    ''' Add a keyname and it's value.
    ''' </summary>
    ''' <param name="keyname">Specifies the keyname.</param>
    ''' <param name="keyvalue">Specifies the keyvalue.</param>
    Public Overloads Sub AddKey(ByVal keyname As String, ByVal keyvalue As String)
        ' An existing key is left untouched and only a message is shown. Use SetKeyValue to
        ' overwrite it.
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStruct) CFGStruct.Name = keyname)
        If Not struct.Name Is Nothing Then
            MessageBox.Show("'" & struct.Name & "' key is already exists!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        _cfgList.Add(New CFGStructure With {.Name = keyname, .Value = keyvalue})
    End Sub
#End Region
    ''' <summary>
    ''' keyvalueArrays is late bound and must expose Count and a zero-based indexer. Items are
    ''' joined with "|" and the trailing separator is dropped, so {"a","b"} becomes "a|b" and an
    ''' empty list becomes "". A blank item or one containing "|" does not come back intact through
    ''' GetKeyValue.
    ''' </summary>
    Public Overloads Sub AddKeyArrayList(ByVal keyname As String, ByVal keyvalueArrays As Object)
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStruct) CFGStruct.Name = keyname)
        If Not struct.Name Is Nothing Then
            MessageBox.Show("'" & struct.Name & "' key is already exists!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim valuearray As New Text.StringBuilder
        For s As Int32 = 0 To keyvalueArrays.Count - 1
            valuearray.Append(keyvalueArrays(s).ToString).Append("|")
        Next s
        _cfgList.Add(New CFGStructure With {.Name = keyname, .Value = If(valuearray.ToString.Trim.Length > 0, valuearray.ToString.Substring(0, valuearray.ToString.Length - 1), "")})
    End Sub
#Region " - Sub: DeleteKey - "
    ''' <summary>
    ''' Remove a keyname and it's value.
    ''' </summary>
    ''' <param name="keyname">Specifies the keyname.</param>
    Public Sub DeleteKey(ByVal keyname As String)
        ' Only the first entry with this exact name is removed.
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStructure) CFGStructure.Name = keyname)
        If Not struct.Name Is Nothing Then
            _cfgList.Remove(struct)
        End If
    End Sub
#End Region
#Region " - Sub: SetKeyValue - "
    ''' <summary>
    ''' Change keyname's value.
    ''' </summary>
    ''' <param name="keyname">Specifies the keyname.</param>
    ''' <param name="keyvalue">Specifies the keyvalue.</param>
    Public Overloads Sub SetKeyValue(ByVal keyname As String, ByVal keyvalue As String)
        ' Remove then Add moves the key to the end of the list, so Save writes it after the
        ' others.
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStructure) CFGStructure.Name = keyname)
        If Not struct.Name Is Nothing Then
            _cfgList.Remove(struct)
            _cfgList.Add(New CFGStructure With {.Name = keyname, .Value = keyvalue})
        Else
            _cfgList.Add(New CFGStructure With {.Name = keyname, .Value = keyvalue})
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Name matching ignores case and surrounding spaces. A blank value returns defaultValue, the
    ''' same as a missing key.
    ''' </summary>
    Public Overloads Function GetKeyValue(ByVal keyname As String, ByVal defaultValue As Object, ByVal _type As Types) As Object
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStructure) CFGStructure.Name.ToLower.Trim = keyname.ToLower.Trim)
        If Not struct.Name Is Nothing Then
            Dim retvalue As Object = Nothing
            Select Case _type
                Case Types.Strings
                    retvalue = If(struct.Value.Trim.Length > 0, struct.Value, defaultValue)
                Case Types.ArraysList
                    retvalue = If(SplitStringToArrayList(struct.Value).Count > 0, SplitStringToArrayList(struct.Value), defaultValue)
                ' All three numeric types go through Val, which returns a Double and stops at the
                ' first non-numeric character: "12abc" gives 12 and "abc" gives 0. Callers convert
                ' to the narrower type.
                Case Types.Shorts
                    retvalue = If(struct.Value.Trim.Length > 0, Val(struct.Value), defaultValue)
                Case Types.Integers
                    retvalue = If(struct.Value.Trim.Length > 0, Val(struct.Value), defaultValue)
                Case Types.Longs
                    retvalue = If(struct.Value.Trim.Length > 0, Val(struct.Value), defaultValue)
                Case Types.Booleans
                    ' Any value beginning with "true" in any case is True, and every other
                    ' non-blank value is False.
                    retvalue = If(struct.Value.Trim.Length > 0, struct.Value.Trim.ToString.ToLower.StartsWith("true"), defaultValue)
                Case Else
                    retvalue = If(struct.Value.Trim.Length > 0, struct.Value, defaultValue)
            End Select
            Return retvalue
        End If
        Return defaultValue
    End Function
#Region " - Properly handling form size and location - "
    ''' <summary>
    ''' Stored format is "WIDTHxHEIGHT", so "800x600" gives Size(800, 600). "Maximized" or a value
    ''' of one character or less returns _size. With no Size key the function ends without Return
    ''' and gives an empty Size (0, 0).
    ''' </summary>
    Public Function GetMyAppSize(ByVal _size As Size) As Size
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStructure) CFGStructure.Name.ToLower.Trim = "size")
        If Not struct.Name Is Nothing Then
            If struct.Value.ToLower.Trim = "maximized" OrElse struct.Value.Trim.Length <= 1 Then
                Return New Size(_size.Width, _size.Height)
            End If
            Dim width As String = struct.Value.Trim.Split("x")(0)
            Dim height As String = struct.Value.Trim.Split("x")(1)
            Return New Drawing.Size(Val(width), Val(height))
        End If
    End Function
    ''' <summary>
    ''' A missing key, "-1" or a value of one character or less ends the function without Return,
    ''' giving Point (0, 0). A coordinate of zero or below falls back to _point, so "100x50" gives
    ''' (100, 50) but "0x50" gives _point.
    ''' </summary>
    Public Function GetMyAppLocation(ByVal _point As Point) As Point
        Dim struct As CFGStructure = _cfgList.Find(Function(CFGStructure) CFGStructure.Name.ToLower.Trim = "location")
        If Not struct.Name Is Nothing Then
            If struct.Value.ToLower.Trim = "-1" OrElse struct.Value.Trim.Length <= 1 Then Exit Function
            Dim X As String = struct.Value.Trim.Split("x")(0)
            Dim Y As String = struct.Value.Trim.Split("x")(1)
            If Val(X) > 0 AndAlso Val(Y) > 0 Then
                Return New System.Drawing.Point(Val(X), Val(Y))
            Else
                Return New Point(_point.X, _point.Y)
            End If
        End If
    End Function
    Public Sub SetMyAppSizeLocation(ByVal _size As Size, ByVal _point As Point)
        ' Nothing is stored when either value is all zeros.
        If _size.IsEmpty = False AndAlso _point.IsEmpty = False Then
            ' Point.ToString has the form "{X=..,Y=..}", so this tests for any negative
            ' coordinate. That case is saved as "Maximized" for both keys.
            If Not _point.ToString.Contains("-") Then
                ' Written as "XxY", so (100, 50) becomes "100x50", matching the "x" split in
                ' GetMyAppLocation.
                ' SetKeyValue replaces a Location or Size key that the loaded file already held.
                SetKeyValue("Location", "{X}x{Y}".Replace("{X}", _point.X).Replace("{Y}", _point.Y))
                SetKeyValue("Size", "{W}x{H}".Replace("{W}", _size.Width).Replace("{H}", _size.Height))
            Else
                SetKeyValue("Location", "Maximized")
                SetKeyValue("Size", "Maximized")
            End If
        End If
    End Sub
#End Region
End Class
Module Configs
#Region " - Configuration Setup - "
#Region " - Dialog Result - "
    Public OK As Boolean = False
#End Region
#Region " - INI files - "
    Public INIFile As String = Nothing
#End Region
#Region " - Remember Size and Location - "
    Public RememberSize As Boolean = False
    Public LastSize As String = "-1"
    ''' <summary>
    ''' "-1" is the value GetMyAppLocation treats as no saved location.
    ''' </summary>
    Public LastLocation As String = "-1"
#End Region
#Region " - Default values of form - "
    Public m_expandall As Boolean = False
#End Region
#Region " - Default values for settings form - "
    Public m_showappversion As Boolean = True
    Public m_showappregion As Boolean = True
    Public m_showdumpver As Boolean = True
    Public m_showname As Boolean = True
    Public m_showsafe As Boolean = True
    Public m_bubbleicon As Boolean = True
    Public m_showapptype As Boolean = True
    Public m_randomizefontcolor As Boolean = False
#End Region
#Region " - Default values for Settings Form - "
    Public m_showconfirmation As Boolean = True
    Public m_standardbtn As Boolean = True
#End Region
#Region " - Custom font style - "
    Public m_customfontfile As String = "VPKViewer.fnt"
    Public m_customfontsize As Int32 = 12
    Public m_customfontcolor As String = "64,64,64"
    Public m_customfontoutlinecolor As String = "190,190,255"
#End Region
#Region " - Hash Checking - "
    Public m_savehashes As Boolean = False
#End Region
#Region " - Options Form - "
    Public m_fullvpk As Boolean = True
    Public m_vpkcompression As String = "Default"
    Public m_fullvpkscan As Boolean = False
#End Region
#Region " - Options Form - Advanced - "
    Public m_hostip As String = "192.168.23.1"
    Public m_hostport As String = "1337"
    Public m_buffer As String = "4096"
#End Region
#Region " - Options Form - NameFormat - "
    Public m_regionlayout As String = "USA\EUR\ASIA\KOR\JPN"
    Public m_gameidlayout As String = "XXXX#####"
    Public m_outputcase As String = "Default Case"
    Public m_replacespchr As String = "%SP%>%NONE% | %SPACE%>_"
    ''' <summary>
    ''' Profiles are separated by "|", the format SplitStringToArrayList reads. The default
    ''' selection is the first profile.
    ''' </summary>
    Public m_profiles As String = "%NAME% %ID% %REGION% %APPVER% [%DUMPER%]|%ID% %REGION% %APPVER% [%DUMPER%]"
    Public m_selectedprofile As String = "%NAME% %ID% %REGION% %APPVER% [%DUMPER%]"
#End Region
#End Region
End Module
