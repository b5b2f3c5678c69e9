' Reads the active SolidWorks document through the shared swApplication, which callers must set
' before any method here runs. Main_Renamed turns the document's configurations into a TreeView
' hierarchy that mirrors their parent–child links, hands the configuration names back to the
' caller and fills the output folder on frmMainC. Each routine sends errors to a label that shows
' Err.Description in a critical message box.
Imports SolidWorks.Interop.sldworks

Module SW_Connection
    Public swApplication As SldWorks
    Public swActiveDoc As ModelDoc2
    Public I_UWSW As Integer
    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal inifilename As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Fills ModelObj with the active document and swSelMgr with its selection manager; with no
    ''' document open, swSelMgr keeps its incoming value.
    ''' </summary>
    Public Function Start(ByRef ModelObj As ModelDoc2, ByRef swSelMgr As SelectionMgr) As Boolean
        On Error GoTo EndError
        ModelObj = swApplication.ActiveDoc
        If Not ModelObj Is Nothing Then
            swSelMgr = ModelObj.SelectionManager
        End If
        On Error GoTo 0
        Exit Function
EndError:
        Dim ErrorCode As String
        ErrorCode = Err.Description & Chr(13) & "At Line: " & Err.Source
        MsgBox(ErrorCode, vbCritical)
    End Function


    Sub Main_Renamed(ByRef nodX As TreeNode, ByRef TreeView1 As TreeView, ByRef varNameUpdate As Object)
        On Error GoTo EndError

        swApplication.Visible = True

        Dim swModel As ModelDoc2
        Dim swConf As Configuration
        Dim swParentConf As Configuration
        Dim ModelName As String = ""
        Dim ParentName As String = ""
        Dim DirName As String = ""
        Dim ExeName As String = ""
        Dim imax As Integer
        Dim I As Short
        Dim Docu_TYPE As Short

        swModel = CType(swApplication.ActiveDoc, ModelDoc2)
        Dim listconfignames As String = swModel.GetTitle
        ' GetType gives 1 for a part and 2 for an assembly, matching the extensions stripped
        ' below; any other document type ends the Sub with a message.
        Docu_TYPE = swModel.GetType()
        If Docu_TYPE = 1 Then
            ExeName = Replace(listconfignames, ".sldprt", "")
            ExeName = Replace(ExeName, ".SLDPRT", "")
            ExeName = Replace(ExeName, ".Sldprt", "")
        ElseIf Docu_TYPE = 2 Then
            ExeName = Replace(listconfignames, ".sldasm", "")
            ExeName = Replace(ExeName, ".SLDASM", "")
            ExeName = Replace(ExeName, ".Sldasm", "")
        Else
            MsgBox("コンフィギュレーション分解ツールは使えません")
            Exit Sub
        End If
        ' The root's key is the bare title, which the loop finds again with Nodes.Find; its text
        ' appends the configuration label.
        nodX = TreeView1.Nodes.Add(ExeName, ExeName & "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ")
        nodX.ImageIndex = 2


        Dim configurationNames As Object
        configurationNames = swModel.GetConfigurationNames
        imax = swModel.GetConfigurationCount
        Dim nodY() As TreeNode = Nothing
        For I = 0 To imax - 1
            swConf = swModel.GetConfigurationByName(configurationNames(I))
            ModelName = swConf.Name
            swParentConf = swConf.GetParent
            ' Top-level configurations go under the root, keyed by name plus .Sldprt or .Sldasm,
            ' so that child configurations can find their parent's node by key.
            If swParentConf Is Nothing Then
                If Docu_TYPE = 1 Then
                    nodX = TreeView1.Nodes.Find(ExeName, True)(0).Nodes.Add(ModelName & ".Sldprt", ModelName & "[" & ExeName & "]")
                Else
                    nodX = TreeView1.Nodes.Find(ExeName, True)(0).Nodes.Add(ModelName & ".Sldasm", ModelName & "[" & ExeName & "]")
                End If
                nodX.ImageIndex = 1
                nodX.EnsureVisible()
            Else
                ParentName = swParentConf.Name
                If Docu_TYPE = 1 Then
                    ' A child goes under the last node whose key matches its parent, so that node
                    ' must already exist; otherwise Find returns an empty array, UBound gives -1
                    ' and the index throws into EndError.
                    nodY = TreeView1.Nodes.Find(ParentName & ".Sldprt", True)
                    nodX = nodY(UBound(nodY)).Nodes.Add(ModelName & ".Sldprt", ModelName & "[" & ExeName & "]")
                Else
                    nodY = TreeView1.Nodes.Find(ParentName & ".Sldasm", True)
                    nodX = nodY(UBound(nodY)).Nodes.Add(ModelName & ".Sldasm", ModelName & "[" & ExeName & "]")
                End If
                nodX.ImageIndex = 1
                nodX.EnsureVisible()
            End If
        Next
        ' The caller receives the same names array the tree was built from.
        varNameUpdate = configurationNames

        ' Example: path C:\Work\Bolt.SLDPRT becomes C:\Work, the text before the last backslash.
        DirName = swModel.GetPathName
        If InStrRev(DirName, "\", , CompareMethod.Binary) > 0 Then
            DirName = Left(DirName, InStrRev(DirName, "\", , CompareMethod.Binary) - 1)
        End If
        ' Written straight into the main form's output folder box.
        frmMainC.DefInstance.txtOutFolder.Text = DirName

        ' Reached only on success, so the model is left locked when the Sub returns normally and
        ' stays unlocked after an earlier error.
        swModel.Lock()

        On Error GoTo 0

        Exit Sub
EndError:
        Dim ErrorCode As String
        ErrorCode = Err.Description & Chr(13) & "At Line: " & Err.Source
        MsgBox(ErrorCode, MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Maps the four listed codes to their display labels and returns an empty string for any other
    ''' value; lngType is passed by reference but never changed.
    ''' </summary>
    Function TypeTranslation(ByRef lngType As Integer) As String
        On Error GoTo EndError
        TypeTranslation = ""
        Select Case lngType
            Case 3
                TypeTranslation = "数字"
            Case 30
                TypeTranslation = "ﾃｷｽﾄ"
            Case 64
                TypeTranslation = "日付"
            Case 11
                TypeTranslation = "有無"
        End Select
        On Error GoTo 0
        Exit Function
EndError:
        Dim ErrorCode As String
        ErrorCode = Err.Description & Chr(13) & "At Line: " & Err.Source
        MsgBox(ErrorCode, MsgBoxStyle.Critical)
    End Function

End Module
