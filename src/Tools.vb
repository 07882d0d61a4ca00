Imports System.IO

''' <summary>
''' Small helpers shared by the whole add-in: the log file, file checks and colour conversion.
''' </summary>
Public Module Tools

    Public Const LogFileName As String = "ElleNix.log"

    ''' <summary>
    ''' Appends one time-stamped line to ElleNix.log in the temp folder, only while DoLoging is on.
    ''' </summary>
    Public Sub LogOut(ByVal Message As String)
        If DataContainer._AppSettings.DoLoging = False Then Exit Sub
        Try
            File.AppendAllText(Path.Combine(DataContainer._TempFolderPath, LogFileName), String.Format("{0:yyyy-MM-dd HH:mm:ss} {1}{2}", Date.Now, Message, Environment.NewLine))
        Catch e As Exception
            Debug.WriteLine(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new log when AppendNewLog is off; called once at each start.
    ''' </summary>
    Public Sub StartLog()
        If DataContainer._AppSettings.DoLoging And Not DataContainer._AppSettings.AppendNewLog Then
            File.Delete(Path.Combine(DataContainer._TempFolderPath, LogFileName))
        End If
    End Sub

    ''' <summary>
    ''' True when the file exists. Unless Silent, a missing file is written to the log.
    ''' </summary>
    Public Function CheckIfFileExists(ByVal FileName As String, Optional ByVal Silent As Boolean = False) As Boolean
        Dim Exists As Boolean = File.Exists(FileName)
        If Not Exists And Not Silent Then
            LogOut(DataContainer._LangStr.General.msgFileNotFound.ts() & " " & FileName)
        End If
        Return Exists
    End Function

    ''' <summary>
    ''' Colour as a COLORREF integer: R + 256 * G + 65536 * B.
    ''' </summary>
    Public Function ConvertColorToInteger(ByVal ColorIn As Color) As Integer
        Return CInt(ColorIn.R) + 256 * CInt(ColorIn.G) + 65536 * CInt(ColorIn.B)
    End Function

    ''' <summary>
    ''' Opaque colour from a COLORREF integer.
    ''' </summary>
    Public Function ConvertIntegerToColor(ByVal ColorIn As Integer) As Color
        Return Color.FromArgb(255, ColorIn And &HFF, (ColorIn >> 8) And &HFF, (ColorIn >> 16) And &HFF)
    End Function

End Module
