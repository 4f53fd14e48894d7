' Declares the entry points of the native PG_WiFi.dll as shared P/Invoke methods, grouped by area:
' setup and status, terminal display and keyboard, printing, data entry, the EFT operation cycle,
' and contactless cards. Almost every call reports its outcome through a ByRef piRet integer,
' which matches the PGWRET_* codes in Constantes, with zero meaning success. Selector arguments
' such as iOper, iParam, iInfo, iResult, iType and iSymbology take the matching PGWOPER_, PGWPAR_,
' PGWINF_, PGWCNF_, PGWBEEP_ and CODESYMB_ constants. Every per-terminal call names its terminal
' through uiTerminalIdx.
Imports System.Runtime.InteropServices

Namespace PGWifi
	''' <summary>
	''' Each string argument carries an explicit LPStr or VBByRefStr, so CharSet.Auto never decides
	''' string encoding here and text goes over as ANSI. No import sets a calling convention other
	''' than StdCall, which is also the DllImport default on Windows.
	''' </summary>
	Public Class Declaracoes

		' Init / end ---------------------------------------------
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_Init", CallingConvention:=CallingConvention.StdCall)>
		Public Shared Sub PGW_Init(<MarshalAs(UnmanagedType.LPStr)> ByVal pszAutomCmpny As String _
		, <MarshalAs(UnmanagedType.LPStr)> ByVal pszAutomVersion As String _
		, <MarshalAs(UnmanagedType.LPStr)> ByVal pszDataFolder As String _
		, <MarshalAs(UnmanagedType.U2)> ByVal uiTCP_BasePort As UShort _
		, <MarshalAs(UnmanagedType.U2)> ByVal uiTerminals As UShort _
		, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' Unlike the other calls, this one has no piRet and returns its status as a UShort.
		''' SetLastError lets Marshal.GetLastWin32Error be read right after the call.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_End", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Function PGW_End() As UShort
		End Function

		''' <summary>
		''' VBByRefStr passes pszModel and pszMAC as writable buffers, and whatever the native side
		''' writes is copied back into the strings. Pass strings that are already long enough to
		''' hold the text. Status also comes back through both the return value and piRet.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_CheckStatus", CharSet:=CharSet.Ansi, SetLastError:=True)>
		Public Shared Function PGW_CheckStatus(ByVal uiTerminalIdx As UShort,
								ByRef piStatus As Integer,
								<MarshalAs(UnmanagedType.VBByRefStr)>
								ByRef pszModel As String,
								<MarshalAs(UnmanagedType.VBByRefStr)>
								ByRef pszMAC As String,
								ByRef piRet As Integer) As Integer
		End Function


		' Display / keyboard -----------------------------------
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_Display", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_Display(ByVal uiTerminalIdx As UShort, <MarshalAs(UnmanagedType.LPStr)> ByVal pszMsg As String, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' The three menu calls share only the terminal index, so each one must be given the same
		''' uiTerminalIdx.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_StartMenu", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_StartMenu(ByVal uiTerminalIdx As UShort, ByRef piRet As Integer)
		End Sub

		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_AddMenuOption", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_AddMenuOption(ByVal uiTerminalIdx As UShort, <MarshalAs(UnmanagedType.LPStr)> ByVal pszOption As String, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' The chosen option comes back in puiSelection, and uiTimeOutSec bounds how long the call
		''' waits.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_ExecMenu", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_ExecMenu(ByVal uiTerminalIdx As UShort, <MarshalAs(UnmanagedType.LPStr)> ByVal pszPrompt As String, ByVal uiTimeOutSec As UShort, ByRef puiSelection As UShort, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' piKey receives an integer key code, which can be compared with the numeric PGWKEY_*
		''' constants such as 13 for OK or 27 for cancel.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_WaitKey", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_WaitKey(ByVal uiTerminalIdx As UShort, ByVal uiTimeOutSec As UShort, ByRef piKey As Integer, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' Takes only the terminal index and returns status through piRet.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_ClearKey", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_ClearKey(ByVal uiTerminalIdx As UShort, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' iType takes a PGWBEEP_* value: 0, 1 or 2.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_Beep", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_Beep(ByVal uiTerminalIdx As UShort, ByVal iType As Integer, ByRef piRet As Integer)
		End Sub

		' Printing ---------------------------------------------
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_Print", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_Print(ByVal uiTerminalIdx As UShort, ByVal pszText() As Byte, ByRef piRet As Integer)
		End Sub

		' Input data --------------------------------------------
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_GetData", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_GetData(ByVal uiTerminalIdx As UShort, <MarshalAs(UnmanagedType.LPStr)> ByVal pszPrompt As String, <MarshalAs(UnmanagedType.LPStr)> ByVal pszFormat As String,
						ByVal uiLenMin As UShort, ByVal uiLenMax As UShort, ByVal fFromLeft As Boolean, ByVal fAlpha As Boolean,
						ByVal fMask As Boolean, ByVal uiTimeOutSec As UShort, ByVal pszData() As Byte, ByVal uiCaptureLine As UShort, ByRef piRet As Integer)
		End Sub

		' Disconenct / close connection ---------------------------
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_Disconnect", CallingConvention:=CallingConvention.StdCall)>
		Public Shared Sub PGW_Disconnect(ByVal uiTerminalIdx As UInteger, ByRef piRet As Integer)
		End Sub

		' EFT operation -----------------------------------------------
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_EFT_Start", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_EFT_Start(ByVal uiTerminalIdx As UShort, ByVal iOper As Integer, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' Each call adds one PGWPAR_* value, passed as a string, to the operation opened by
		''' PGW_EFT_Start on the same terminal.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_EFT_AddParam", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_EFT_AddParam(ByVal uiTerminalIdx As UShort, ByVal iParam As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal pszValue As String, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' Runs the operation built by the preceding EFT calls on that terminal.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_EFT_Exec", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_EFT_Exec(ByVal uiTerminalIdx As UShort, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' Byte arrays are blittable, so pszValue is pinned and filled in place. Keep uiBufLen no
		''' larger than pszValue.Length. Each call fetches one PGWINF_* item.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_EFT_GetInfo", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_EFT_GetInfo(ByVal uiTerminalIdx As UShort, ByVal iInfo As Integer, ByVal uiBufLen As UShort, ByVal pszValue() As Byte, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' Takes only the terminal index and reports the print result through piRet.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_EFT_PrintReceipt", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_EFT_PrintReceipt(ByVal uiTerminalIdx As UShort, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' iResult is one of the PGWCNF_* values: 1, 2 or 4.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_EFT_Confirm", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_EFT_Confirm(ByVal uiTerminalIdx As UShort, ByVal iResult As Integer, ByRef piRet As Integer)
		End Sub


		' Paper feed / partial cut of paper ------------------------- 
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_PrnFeed", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_PrnFeed(ByVal uiTerminalIdx As UShort, ByRef piRet As Integer)
		End Sub

		' Contectless operation (only ME15/ME30S) ------------------
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_CtlsCardWait", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_CtlsCardWait(ByVal uiTerminalIdx As UShort, ByVal uiTimeOutSec As UShort,
							ByVal pvbSerialNo() As Byte, ByRef piKey As Integer, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' pvbAuthKey goes in as a byte array. pvbData is declared ByRef Byte, so the call receives
		''' the address of the single byte passed.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_CtlsCardRead", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_CtlsCardRead(ByVal uiTerminalIdx As UShort, ByVal uiKeyType As UShort,
							ByVal uiSector As UShort, ByVal uiStartBlock As UShort, ByVal uiBlockLen As UShort,
							ByVal pvbAuthKey() As Byte, ByRef pvbData As Byte, ByRef piRet As Integer)
		End Sub


		''' <summary>
		''' Takes the same key, sector and block arguments as the read call, plus uiBlockNo.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_CtlsCardWrite", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_CtlsCardWrite(ByVal uiTerminalIdx As UShort, ByVal uiKeyType As UShort,
							 ByVal uiSector As UShort, ByVal uiStartBlock As UShort, ByVal uiBlockNo As UShort, ByVal uiBlockLen As UShort,
							 ByVal pvbAuthKey() As Byte, ByRef pvbData As Byte, ByRef piRet As Integer)
		End Sub

		''' <summary>
		''' Takes only the terminal index and reports status through piRet.
		''' </summary>
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_CtlsTurnOff", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_CtlsTurnOff(ByVal uiTerminalIdx As UShort, ByRef piRet As Integer)
		End Sub


		' Printing code barres--------------------------------------------- 
		<DllImport("PG_WiFi.dll", EntryPoint:="PGW_PrnSymbolCode", CharSet:=CharSet.Auto, SetLastError:=True)>
		Public Shared Sub PGW_PrnSymbolCode(ByVal uiTerminalIdx As UShort, <MarshalAs(UnmanagedType.LPStr)> ByVal pszMsg As String, ByVal iSymbology As Integer, ByRef piRet As Integer)
		End Sub


	End Class
End Namespace
