' Validates and converts IPv4 addresses written either as dotted text with four parts or as one
' unsigned 32-bit number. IPCheck and the string IPConv parse the same way: they count the dots,
' read zero dots as a plain number and three dots as four octet strings. IPCheck rejects any other
' dot count, while IPConv returns 0 for it.
Option Strict Off
Option Explicit On 
Module IPCheckModule
	Public Function FindDot(ByVal IPAddress As String) As Boolean
		Dim index As Integer
		
		For index = 1 To Len(IPAddress)
			If Mid(IPAddress, index, 1) = "." Then
				FindDot = True
				Exit Function
			End If
		Next 
		
		FindDot = False
	End Function
	
	Public Function IPCheck(ByVal IPAddress As String) As Boolean
		Dim cntr As Integer
		Dim index As Integer
		Dim listIP As Long
		Dim IP(3) As String
		Dim kndex As Integer
		Dim lndex As Integer
		
		cntr = 0
		
		For index = 1 To Len(IPAddress)
			If Mid(IPAddress, index, 1) = "." Then
				cntr = cntr + 1
			End If
		Next 
		
		If cntr = 0 Then
			listIP = Val(IPAddress)
			' Accepts 0 through 2^32-1, the full 32-bit address range.
			If (listIP >= 0 And listIP < 4294967296L) Then
				IPCheck = True
				Exit Function
			Else
				IPCheck = False
				Exit Function
			End If
		End If
		
		If cntr = 3 Then
			cntr = 0
			For kndex = 1 To Len(IPAddress)
				If Mid(IPAddress, kndex, 1) = "." Then
					cntr = cntr + 1
				Else
					' Characters between dots build up the part that the current dot count
					' selects.
					IP(cntr) = IP(cntr) & Mid(IPAddress, kndex, 1)
				End If
			Next 
			For lndex = 0 To 3
				' Val reads only leading digits, so a non-numeric part counts as 0 and passes.
				If Not (Val(IP(lndex)) <= 255 And Val(IP(lndex)) >= 0) Then
					IPCheck = False
					Exit Function
				End If
			Next 
			IPCheck = True
			Exit Function
		End If
		IPCheck = False
	End Function
	
	
	Public Function IPConv(ByVal IPAddress As String) As Long
		Dim cntr As Integer
		Dim index As Integer
		Dim IP(3) As String
		Dim jndex As Integer
		
		cntr = 0
		
		For index = 1 To Len(IPAddress)
			If Mid(IPAddress, index, 1) = "." Then
				cntr = cntr + 1
			End If
		Next 
		
		If cntr = 0 Then
			IPConv = Val(IPAddress)
			Exit Function
		End If
		
		If cntr = 3 Then
			cntr = 0
			For jndex = 1 To Len(IPAddress)
				If Mid(IPAddress, jndex, 1) = "." Then
					cntr = cntr + 1
				Else
					IP(cntr) = IP(cntr) & Mid(IPAddress, jndex, 1)
				End If
			Next 
			IPConv = Val(IP(0)) * 256 * 256 * 256 + Val(IP(1)) * 256 * 256 + Val(IP(2)) * 256 + Val(IP(3))
			Exit Function
		End If
	End Function
	
	Public Function IPConv(ByVal IPAddress As Long) As String
		Dim IP(3) As Integer
		
		' Octets come off the low end: 167772421 gives 5, then 1, then 0, leaving 10.
		IP(3) = IPAddress Mod 256
		IP(0) = IPAddress \ 256
		
		IP(2) = IP(0) Mod 256
		IP(0) = IP(0) \ 256
		
		IP(1) = IP(0) Mod 256
		IP(0) = IP(0) \ 256
		
		IPConv = Format(IP(0), "") & "." & Format(IP(1), "") & "." & Format(IP(2), "") & "." & Format(IP(3), "")
	End Function
	
End Module
