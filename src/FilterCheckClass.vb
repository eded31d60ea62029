' Decides whether a remote endpoint passes text filter lines, where True means it passes.
' FilterCheck turns the address into a string once, runs the default list if asked, then the
' caller's list, calling CheckItem for each line. CheckItem reads each line's IP and port parts by
' position, using LocateString to find the "To " and "Port: " markers.
Option Strict On
Imports System.Net

''' <summary>Checks any address/port against a list.</summary>
Public Class FilterCheckClass
    ''' <summary>Checks any address/port against a list.</summary>
    ''' <param name="CheckAddress">Full address/port to check for. This includes address and port.</param>
    ''' <param name="FilterMode">The mode (Enabled/Disabled/Invert) of the filter</param>
    ''' <param name="CheckList">List to check against.</param>
    ''' <param name="UseDefault">Use the default filter. NOTE: Uses the same FilterMode, ie you cant select the default method.</param>
    Public Function FilterCheck(ByVal CheckAddress As IPEndPoint, ByVal FilterMode As Integer, ByVal CheckList As ArrayList, ByVal UseDefault As Boolean) As Boolean
        Dim CheckIPString As String = IPConv(System.Net.IPAddress.Parse(IPConv(CheckAddress.Address.Address)).Address) 'I hope I never have to touch that line ever again!
        Dim CheckPortNumber As Integer = CheckAddress.Port
        Dim DefaultAllowed As Boolean = False
        Dim i As Integer
        ' The default list uses DefaultSettingData.Filter_Mode, not the FilterMode argument. Mode
        ' 1 rejects on a match, mode 2 rejects unless some entry matches, and other values skip
        ' it.
        If UseDefault = True Then
            If DefaultSettingData.Filter_Mode = 1 Then
                If DefaultSettingData.Filter_ItemCount <> 0 Then
                    For i = 0 To DefaultSettingData.Filter_ItemCount - 1
                        If CheckItem(CheckIPString, CheckPortNumber, CType(DefaultFilter(i), String)) Then Return False
                    Next
                End If
            ElseIf DefaultSettingData.Filter_Mode = 2 Then
                If DefaultSettingData.Filter_ItemCount <> 0 Then
                    For i = 0 To DefaultSettingData.Filter_ItemCount - 1
                        If CheckItem(CheckIPString, CheckPortNumber, CType(DefaultFilter(i), String)) Then
                            DefaultAllowed = True
                        End If
                    Next
                End If
                If Not DefaultAllowed Then
                    Return False
                End If
            End If
        End If
        ' Mode 1 blocks matches and lets everything else through, even with an empty list. Mode 2
        ' allows only matches, so an empty list rejects. Any other value allows.
        If FilterMode = 1 Then
            If CheckList.Count <> 0 Then
                For i = 0 To CheckList.Count - 1
                    If CheckItem(CheckIPString, CheckPortNumber, CType(CheckList(i), String)) Then Return False
                Next
            End If
        ElseIf FilterMode = 2 Then
            If CheckList.Count <> 0 Then
                For i = 0 To CheckList.Count - 1
                    If CheckItem(CheckIPString, CheckPortNumber, CType(CheckList.Item(i), String)) Then Return True
                Next
            End If
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Lines starting with "Simple: " must equal "Simple: ip:port" exactly. Other lines test the IP
    ''' part (Any, a From/To range, or one address) before the port part.
    ''' </summary>
    Private Function CheckItem(ByVal CheckIP As String, ByVal CheckPort As Integer, ByVal CheckLine As String) As Boolean
        Dim PortLook As Integer
        Dim IPUsed As Boolean = False
        If Mid(CheckLine, 1, 8) = "Simple: " Then
            If "Simple: " & CheckIP & ":" & Format(CheckPort) = CheckLine Then Return True
            Return False
        End If
        If Mid(CheckLine, 1, 7) = "IP: Any" Then
            IPUsed = True
        ElseIf Mid(CheckLine, 1, 8) = "IP: From" Then
            Dim IPFrom As String
            Dim IPTo As String
            Dim CheckAddressIPConv As Long
            Dim IPToLineLoc As Integer
            Dim IPFromConv As Long
            Dim IPToConv As Long
            IPToLineLoc = LocateString(Mid(CheckLine, 10), "To ")
            If IPToLineLoc = 0 Then Return False
            IPFrom = Mid(CheckLine, 10, IPToLineLoc - 2) 'Location of To minus 2 will be the end point for the From line
            Dim PortFromLineLoc As Integer = LocateString(Mid(CheckLine, IPToLineLoc + 3), "Port: ")
            IPTo = Mid(CheckLine, IPToLineLoc + 12, PortFromLineLoc + 6 - IPToLineLoc)
            IPFromConv = IPCheckModule.IPConv(IPFrom)
            IPToConv = IPCheckModule.IPConv(IPTo)
            CheckAddressIPConv = IPCheckModule.IPConv(CheckIP)
            ' Both range ends are inclusive, compared as Long values.
            If CheckAddressIPConv >= IPFromConv And CheckAddressIPConv <= IPToConv Then
                IPUsed = True
            End If
        Else
            Dim IPEnd As Integer = LocateString(Mid(CheckLine, 4), "Port: ")
            If CheckIP = Mid(CheckLine, 5, IPEnd - 3) Then
                IPUsed = True
            End If
        End If
        If IPUsed = False Then Return False 'We dont even have to check the port now
        ' A match at p in the text from position 4 is at absolute position p+3. So p+9 lands just
        ' past the six-character "Port: ".
        PortLook = LocateString(Mid(CheckLine, 4), "Port: ") + 9  'Port Description will start with the ' Port: ' string, and 3 more spaces
        If Mid(CheckLine, PortLook, 3) = "Any" Then Return True
        If Mid(CheckLine, PortLook, 5) = "From " Then
            Dim PortFromEnd As Integer = LocateString(Mid(CheckLine, PortLook + 5), "To ")
            ' Val reads only the leading number and ignores blanks, so extra text such as " To
            ' ..." does not change the port.
            Dim PortFrom As Integer = CInt(Val(Mid(CheckLine, PortLook + 5, PortFromEnd + 6)))
            Dim PortTo As Integer = CInt(Val(Mid(CheckLine, PortFromEnd + PortLook + 6)))
            If CheckPort >= PortFrom And CheckPort <= PortTo Then
                Return True
            End If
            Return False
        Else
            If Val(Mid(CheckLine, PortLook)) = CheckPort Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns the 1-based position of the first match, or 0 when there is none, and callers treat
    ''' 0 as no match.
    ''' </summary>
    Private Function LocateString(ByVal BigString As String, ByVal SmallString As String) As Integer
        Dim i As Integer
        For i = 1 To Len(BigString) - Len(SmallString)
            If SmallString = Mid(BigString, i, Len(SmallString)) Then Return i
        Next
        Return 0
    End Function
End Class
