' Collects shared paths, settings and a logging routine used across the program. The path fields
' are built once, by shared initializers, from the APPDATA environment variable and the
' executable's folder. WriteLog always appends a line to the log file first and only then, when
' asked, shows a styled message box, so the file keeps the raw message even when the dialog wraps
' it in markup.
Imports System.Windows.Forms

Public Class Utilities

    Public Shared PROJECT_NAME As String = "GC - Marketplace Research Tool"
    ''' <summary>
    ''' If APPDATA is unset, GetEnvironmentVariable returns Nothing, which &amp; treats as empty,
    ''' leaving a path that starts with a backslash and resolves from the current drive root.
    ''' </summary>
    Public Shared APPDATA_PATH As String = Environment.GetEnvironmentVariable("APPDATA") & "\EvvaVio\Marketplace Research Tool"
    Public Shared APPSTARTUP_PATH As String = Application.StartupPath
    ''' <summary>
    ''' Repeats the folder text of APPDATA_PATH rather than building on it, so a change to one must
    ''' be made in the other.
    ''' </summary>
    Public Shared CONFIG_PATH As String = Environment.GetEnvironmentVariable("APPDATA") & "\EvvaVio\Marketplace Research Tool\config.xml"
    ''' <summary>
    ''' The loaded config.xml, shared by the main form and the registration dialog.
    ''' </summary>
    Public Shared xmlDoc As New System.Xml.XmlDocument
    ''' <summary>
    ''' Shared initializers run in declaration order; moving this above APPDATA_PATH would read that
    ''' field as Nothing and give just \log.txt.
    ''' </summary>
    Public Shared LOG_FILE As String = Utilities.APPDATA_PATH & "\log.txt"
    Public Shared ReadOnly IMAGE_CHECKALL_32x32 As String = Utilities.APPSTARTUP_PATH & "\Images\check_32x32.png"
    Public Shared ReadOnly IMAGE_UNCHECKALL_32x32 As String = Utilities.APPSTARTUP_PATH & "\Images\uncheck_32x32.png"
    Public Shared ReadOnly IMAGE_TECHNICALDETAILS_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\tech_details_18x18.gif"
    Public Shared ReadOnly IMAGE_BABY_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\baby_reg_18x18.png"
    Public Shared ReadOnly IMAGE_WEDDING_REGISTRY_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\wedding_reg_18x18.png"
    Public Shared ReadOnly IMAGE_WISHLIST_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\wishlist_18x18.gif"
    Public Shared ReadOnly IMAGE_TELL_A_FRIEND_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\tell_friend_18x18.png"
    Public Shared ReadOnly IMAGE_REVIEW_PAGE_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\review_18x18.png"
    Public Shared ReadOnly IMAGE_HOME_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\home_18x18.gif"
    Public Shared ReadOnly IMAGE_LARGE_IMAGE_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\image_18x18.png"
    Public Shared ReadOnly IMAGE_REFRESH_18x18 As String = Utilities.APPSTARTUP_PATH & "\Images\refresh_18x18.gif"
    Public Shared Readonly PRODUCTCODE_ON_LICENSESERVER As String = "52"
    ''' <summary>
    ''' In a custom .NET format the slash is the culture's date separator, so output differs under
    ''' cultures that use another separator.
    ''' </summary>
    Public Shared ReadOnly DEFAULT_DATE_FORMAT As String = "MM/dd/yyyy"

    Enum ITEM_CODES
        UPC
        ISBN
        ASIN
    End Enum

    ''' <summary>
    ''' GetFrame(1) is the caller's frame, so the log line names the method that called WriteLog,
    ''' followed by the message and, on a new line, any exception's message.
    ''' </summary>
    Public Shared Sub WriteLog(ByVal Message As String, Optional ByVal DisplayError As Boolean = False, Optional FormatMessages As Boolean = False, Optional Exception As Exception = Nothing)
        Dim stackTrace As New StackTrace
        Dim mi As System.Reflection.MethodBase = stackTrace.GetFrame(1).GetMethod

        My.Computer.FileSystem.WriteAllText(Utilities.LOG_FILE, Now & " - " & mi.Name & ", " & Message & If(Exception Is Nothing, "", vbCrLf & Exception.Message) & vbCrLf, True)

        If FormatMessages Then
            Message = "<html><span style=""font-size:12;font-family:Calibri;"">" & Message & "</span>"
        End If

        ' With DisplayError False the call only logs.
        If DisplayError Then
            If Exception Is Nothing Then
                Telerik.WinControls.RadMessageBox.Show(Message, "<html><size=11><b><font=Calibri><color=#91B90B> " & Utilities.PROJECT_NAME & "</b>", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
            Else
                ' With an exception, its message is appended in a second styled span after the
                ' caller's text, and the dialog uses the error icon. The html marker leads the text,
                ' whether or not FormatMessages has already put it there.
                Telerik.WinControls.RadMessageBox.Show(If(FormatMessages, "", "<html>") & Message & "<span style=""font-size:12;font-family:Calibri;"">" & vbCrLf & "Details of the error is logged and displayed below." & vbCrLf & vbCrLf & Exception.Message & "</span>", "<html><size=11><b><font=Calibri><color=#91B90B> " & Utilities.PROJECT_NAME & "</b>", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            End If

        End If

    End Sub

End Class
