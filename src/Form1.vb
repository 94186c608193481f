Public Class Form1

    Dim strXMLBuilder As String
    Dim stAppName As String
    Dim ExtPath As String
    Dim strLength As String

    ''' <summary>
    ''' The three radio buttons share GroupBox2 and rbIPNumber starts checked, so exactly one list
    ''' reader runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The readers need IPlist.txt with at least one line
        If Not System.IO.File.Exists("IPlist.txt") OrElse System.IO.File.ReadAllLines("IPlist.txt").Length = 0 Then
            MsgBox("IPlist.txt is missing or empty. Fill it in with Edit source file...", MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End If

        ' Disable generate button, so a click queued during the run cannot start a second run.
        ' Clearing the name at the end keeps it disabled until a new name is typed.
        Button1.Enabled = False

        ' Use IP list
        If rbIPNumber.Checked = True Then
            ReadIPList()
        End If

        ' Use system name list
        If rbSystemName.Checked = True Then
            ReadSystemNameList()
        End If

        ' Use User Names
        If rbUserID.Checked = True Then
            ReadUserList()
        End If

    End Sub

    ''' <summary>
    ''' All three readers use IPlist.txt in the current directory, the same file Button2 opens,
    ''' whatever mode is chosen. Each builds the whole query in strXMLBuilder and hands it to
    ''' CreateXML.
    ''' </summary>
    Private Sub ReadIPList()
        Dim strFileName As String = "IPlist.txt"
        Dim fileText = System.IO.File.ReadAllLines(strFileName)
        Dim intLines As Integer = 0
        Dim iLine As Integer = 0
        Dim sReadLine As String = Nothing
        Dim SReader As System.IO.StreamReader = Nothing
        Try
            SReader = New System.IO.StreamReader(strFileName)
            intLines = fileText.Length
        Catch ex As Exception
            Debugger.Break()
        End Try

        ' Creates the XML
        strXMLBuilder = "<queries>" & vbLf & _
                        "<query>" & vbLf & _
                        "<name language=""sv"">" & System.Security.SecurityElement.Escape(txtQueryName.Text) & "</name>" & vbLf & _
                        "<description language=""sv""></description>" & vbLf & _
                        "<property name=""target"">EPOLeafNode</property>" & vbLf & _
                        "<property name=""tableURI"">query:table?orion.table.columns=EPOLeafNode.LastUpdate%3AEPOLeafNode.NodeName&amp;orion.table.order.by=EPOLeafNode.LastUpdate%3AEPOLeafNode.NodeName&amp;orion.table.order=az" & vbLf & _
                        "</property>" & vbLf & _
                        "<property name=""conditionURI"">query:condition?orion.condition.sexp=%28+where+%28+or+%28+eq+"

        Try
            ' Peek returns -1 at end of file. The line count taken by ReadAllLines tells the loop
            ' which line is the last.
            While SReader.Peek <> -1 'check whether you are at the end or not 
                iLine += 1
                sReadLine = SReader.ReadLine() ' here you will read the next line, each for 1 iteration
                strXMLBuilder = strXMLBuilder & "EPOComputerProperties.IPV6+%28+ipv6"
                ' The field name is written before this check, so the last line leaves the clause
                ' open as "( eq FIELD". The code after the loop supplies that value and every
                ' closing parenthesis.
                If iLine = intLines Then
                    Exit While
                End If
                strXMLBuilder = strXMLBuilder & "+%22" & System.Net.WebUtility.UrlEncode(sReadLine)
                strXMLBuilder = strXMLBuilder & "%22+%29+%29+%28+eq+"
                ' Lets the form repaint during long lists. It also lets queued clicks on the other
                ' buttons run while the query is half built.
                System.Windows.Forms.Application.DoEvents()
            End While
            ' Example for lines a and b, URL-decoded: ( where ( or ( eq IPV6 ( ipv6 "a" ) ) ( eq
            ' IPV6 ( ipv6 "b" ) ) ) ). The four closers end ipv6, eq, or and where.
            strXMLBuilder = strXMLBuilder & "+%22" & System.Net.WebUtility.UrlEncode(sReadLine)
            strXMLBuilder = strXMLBuilder & "%22+%29+%29+%29+%29</property>" & vbLf & _
                                           "<property name=""summaryURI"">query:summary?orion.sum.query=false&amp;orion.query.type=table.table</property>" & vbLf & _
                                           "</query>" & vbLf & _
                                           "</queries>"

        Catch ex As Exception
            Debugger.Break()
        End Try
        SReader.Close()
        SReader = Nothing

        ' Write the XML file
        CreateXML()

    End Sub

    ' Read strings in textfile to use system names
    Private Sub ReadSystemNameList()
        Dim strFileName As String = "IPlist.txt"
        Dim fileText = System.IO.File.ReadAllLines(strFileName)
        Dim intLines As Integer = 0
        Dim iLine As Integer = 0
        Dim sReadLine As String = Nothing
        Dim SReader As System.IO.StreamReader = Nothing
        Try
            SReader = New System.IO.StreamReader(strFileName)
            intLines = fileText.Length
        Catch ex As Exception
            Debugger.Break()
        End Try

        ' Creates the XML
        strXMLBuilder = "<queries>" & vbLf & _
                        "<query>" & vbLf & _
                        "<name language=""sv"">" & System.Security.SecurityElement.Escape(txtQueryName.Text) & "</name>" & vbLf & _
                        "<description language=""sv""></description>" & vbLf & _
                        "<property name=""target"">EPOLeafNode</property>" & vbLf & _
                        "<property name=""tableURI"">query:table?orion.table.columns=EPOLeafNode.LastUpdate%3AEPOLeafNode.NodeName&amp;orion.table.order.by=EPOLeafNode.LastUpdate%3AEPOLeafNode.NodeName&amp;orion.table.order=az" & vbLf & _
                        "</property>" & vbLf & _
                        "<property name=""conditionURI"">query:condition?orion.condition.sexp=%28+where+%28+or+%28+eq+"

        Try
            While SReader.Peek <> -1 'check whether you are at the end or not 
                iLine += 1
                sReadLine = SReader.ReadLine() ' here you will read the next line, each for 1 iteration
                strXMLBuilder = strXMLBuilder & "EPOLeafNode.NodeName"

                If iLine = intLines Then
                    Exit While
                End If

                strXMLBuilder = strXMLBuilder & "+%22" & System.Net.WebUtility.UrlEncode(sReadLine)
                strXMLBuilder = strXMLBuilder & "%22+%29+%28+eq+"
                System.Windows.Forms.Application.DoEvents()
            End While
            strXMLBuilder = strXMLBuilder & "+%22" & System.Net.WebUtility.UrlEncode(sReadLine)
            ' This has one closer fewer than the IP list because the name is not wrapped in an
            ' ipv6 term. The three closers end eq, or and where.
            strXMLBuilder = strXMLBuilder & "%22+%29+%29+%29</property>" & vbLf & _
                                           "<property name=""summaryURI"">query:summary?orion.sum.query=false&amp;orion.query.type=table.table</property>" & vbLf & _
                                           "</query>" & vbLf & _
                                           "</queries>"
        Catch ex As Exception
            Debugger.Break()
        End Try
        SReader.Close()
        SReader = Nothing

        ' Write the XML file
        CreateXML()
    End Sub

    'Use list of usernames
    Private Sub ReadUserList()
        Dim strFileName As String = "IPlist.txt"
        Dim fileText = System.IO.File.ReadAllLines(strFileName)
        Dim intLines As Integer = 0
        Dim iLine As Integer = 0
        Dim sReadLine As String = Nothing
        Dim SReader As System.IO.StreamReader = Nothing
        Try
            SReader = New System.IO.StreamReader(strFileName)
            intLines = fileText.Length
        Catch ex As Exception
            Debugger.Break()
        End Try

        ' Creates the XML
        strXMLBuilder = "<queries>" & vbLf & _
                        "<query>" & vbLf & _
                        "<name language=""sv"">" & System.Security.SecurityElement.Escape(txtQueryName.Text) & "</name>" & vbLf & _
                        "<description language=""sv""></description>" & vbLf & _
                        "<property name=""target"">EPOLeafNode</property>" & vbLf & _
                        "<property name=""tableURI"">query:table?orion.table.columns=EPOLeafNode.LastUpdate%3AEPOLeafNode.NodeName&amp;orion.table.order.by=EPOLeafNode.LastUpdate%3AEPOLeafNode.NodeName&amp;orion.table.order=az" & vbLf & _
                        "</property>" & vbLf & _
                        "<property name=""conditionURI"">query:condition?orion.condition.sexp=%28+where+%28+or+%28+contains+"

        Try
            While SReader.Peek <> -1 'check whether you are at the end or not 
                iLine += 1
                sReadLine = SReader.ReadLine() ' here you will read the next line, each for 1 iteration
                strXMLBuilder = strXMLBuilder & "EPOComputerProperties.UserName"

                If iLine = intLines Then
                    Exit While
                End If

                strXMLBuilder = strXMLBuilder & "+%22" & System.Net.WebUtility.UrlEncode(sReadLine)
                ' contains matches any user name that includes the listed text, unlike the eq used
                ' for IPs and system names.
                strXMLBuilder = strXMLBuilder & "%22+%29+%28+contains+"
                System.Windows.Forms.Application.DoEvents()
            End While
            strXMLBuilder = strXMLBuilder & "+%22" & System.Net.WebUtility.UrlEncode(sReadLine)
            strXMLBuilder = strXMLBuilder & "%22+%29+%29+%29</property>" & vbLf & _
                                           "<property name=""summaryURI"">query:summary?orion.sum.query=false&amp;orion.query.type=table.table</property>" & vbLf & _
                                           "</query>" & vbLf & _
                                           "</queries>"
        Catch ex As Exception
            Debugger.Break()
        End Try
        SReader.Close()
        SReader = Nothing

        ' Write the XML file
        CreateXML()
    End Sub

    Private Sub CreateXML()
        ' The file is written to the current directory under the query name. A file of the same
        ' name is overwritten.
        Dim FileName As String = txtQueryName.Text & ".xml"
        Dim objWriter As New System.IO.StreamWriter(FileName)
        objWriter.WriteLine(strXMLBuilder) ' Writes the string
        objWriter.Close()
        objWriter = Nothing

        MsgBox("Query XML successfully created with the name " & FileName & vbLf & _
               "Query import string is: " & CurDir() & "\" & FileName, MsgBoxStyle.Information, "Information")

        ' Clearing the name fires txtQueryName_TextChanged, which disables Generate until a new
        ' name is typed. XMLPath keeps the full path for Button4 to open.
        txtQueryName.Text = ""
        XMLPath.Text = CurDir() & "\" & FileName

        FileName = Nothing
        strXMLBuilder = Nothing
        stAppName = Nothing
        ExtPath = Nothing
        strLength = Nothing

    End Sub

    ''' <summary>
    ''' Opens ExtPath in Notepad. Callers must set ExtPath just before each call, because it is
    ''' cleared after launch.
    ''' </summary>
    Private Sub EditItem()
        ' Defines the path
        stAppName = ("C:\WINNT\NOTEPAD.EXE" & " " & ExtPath)

        ' Shell below is called with Wait set to False, so it returns at once and the form stays
        ' usable while Notepad is open.
        ' Notepad is taken from the Windows folder itself, whatever drive it is on.
        stAppName = (Environment.GetFolderPath(Environment.SpecialFolder.Windows) & "\NOTEPAD.EXE" & " " & ExtPath)

        ' Starts Notepad.exe
        stAppName = Shell(stAppName, AppWinStyle.NormalFocus, False)

        ' Cleanup
        ExtPath = Nothing

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ExtPath = CurDir() & "\" & "IPlist.txt"
        EditItem()
    End Sub

    ''' <summary>
    ''' Generate starts disabled because the query name is empty. The list opens in Notepad at
    ''' startup so it can be filled in before generating.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets focus to IP-radio button
        rbIPNumber.Focus()

        ' First time the user has to edit the list file, autostart notepad
        ExtPath = CurDir() & "\" & "IPlist.txt"

        '' Disable generate button
        Button1.Enabled = False

        EditItem()

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' End stops the program at once, and Dispose and Finalize are not called.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        strXMLBuilder = Nothing
        stAppName = Nothing
        ExtPath = Nothing
        strLength = Nothing
        End
    End Sub

    Private Sub XMLPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XMLPath.TextChanged

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        MsgBox("- Supports McAfee ePO 4.X and 5.X" & vbLf & _
               "- Support System Name lists" & vbLf & _
               "- Support IP lists" & vbLf & _
               "- Support User Name" & vbLf & vbLf & _
               "By Alex Sample (alex@sample.example)", MsgBoxStyle.Information, "About ePO Query Generator")

    End Sub

    Private Sub txtQueryName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQueryName.TextChanged
        '' Disable generate button
        If txtQueryName.Text = "" Then
            Button1.Enabled = False
        End If

        ' Enable generate button
        If txtQueryName.Text > "" Then
            ' Any non-empty text compares greater than "", so Generate is enabled whenever the
            ' name is not empty.
            Button1.Enabled = True
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ExtPath = XMLPath.Text
        EditItem()

    End Sub

    Private Sub Button4_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.MouseHover
        ToolTip1.SetToolTip(Button4, "View XML content")
    End Sub
End Class
