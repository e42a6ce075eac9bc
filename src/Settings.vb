Option Explicit On
Option Strict On
Option Infer On

Imports System.Xml
Module Settings

    ''' <summary>
    ''' A missing node returns "", the same as an empty one. An attribute gives its value and an
    ''' element gives all its inner text.
    ''' </summary>
    Public Function GetNodeText(ByVal Doc As XmlDocument, ByVal XPth As String) As String
        Dim n As XmlNode
        n = Doc.SelectSingleNode(XPth)
        If n Is Nothing Then
            GetNodeText = ""
        ElseIf n.NodeType = XmlNodeType.Attribute Then
            GetNodeText = n.Value
        Else
            GetNodeText = n.InnerText
        End If
    End Function

    ''' <summary>
    ''' Same as the overload above, but XPth is relative to Nd.
    ''' </summary>
    Public Function GetNodeText(ByVal Nd As XmlNode, ByVal XPth As String) As String
        Dim n As XmlNode
        n = Nd.SelectSingleNode(XPth)
        If n Is Nothing Then
            GetNodeText = ""
        ElseIf n.NodeType = XmlNodeType.Attribute Then
            GetNodeText = n.Value
        Else
            GetNodeText = n.InnerText
        End If
    End Function

    ''' <summary>
    ''' An empty US reads as one with no nodes. Load throws if US is missing or not well-formed
    ''' XML. SelectSingleNode takes the first Backup node in document order.
    ''' </summary>
    Public Function GetBackupLocation(ByVal US As String) As String
        'the locations are stored as sub-nodes
        'get the last entered one
        Dim d As XmlDocument
        d = New XmlDocument
        If FileLen(US) > 0 Then d.Load(US)
        GetBackupLocation = GetNodeText(d, "HSDRTI/Locations/Backup")

        If GetBackupLocation = "" Then GetBackupLocation = "C:\RTI Backup\"
    End Function
    Public Sub SetBackupLocation(ByVal US As String, ByVal Pth As String)
        'sets the Current Path to the settings node, if one is not available it creates one

        Dim FStrm As IO.FileStream = Nothing
        Try
            'create or open the file for RW to create it or get its length
            FStrm = New IO.FileStream(US, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.None)

            'load the document obtained
            Dim StD As XmlDocument
            StD = New XmlDocument
            If FStrm.Length > 0 Then StD.Load(FStrm)

            Dim StN As XmlNode
            StN = StD.DocumentElement 'this should be Settings
            If StN Is Nothing Then
                'no settings yet, create it
                StN = StD.CreateElement("HSDRTI")
                StD.AppendChild(StN)
            Else
                ' A root with another name aborts before anything is written, so the file stays
                ' unchanged.
                If StD.DocumentElement.Name <> "HSDRTI" Then
                    Throw New Exception("Invalid User Settings File")
                End If
            End If

            'is there a locations node
            Dim LN As XmlNode
            ' Locations and Backup are created only when absent, so other nodes already in the
            ' file are kept.
            LN = StN.SelectSingleNode("Locations")
            If LN Is Nothing Then
                LN = StD.CreateElement("Locations")
                StN.AppendChild(LN)
            End If

            Dim SF As XmlNode
            SF = LN.SelectSingleNode("Backup")
            If SF Is Nothing Then
                SF = StD.CreateElement("Backup")
                LN.AppendChild(SF)
            End If

            SF.InnerText = Pth

            ' After Load the position is at the end of the stream. Truncating also moves it back
            ' to 0, so Save replaces the old document instead of appending a second root after it.
            FStrm.SetLength(0)

            StD.Save(FStrm)

            FStrm.Close()
        Catch exp As Exception
            ' Closing here releases the exclusive lock even when loading or saving fails.
            If FStrm IsNot Nothing Then FStrm.Close()
            'what do we do here - it is not needed as we just won't load any settings
            'but probably pops up an error - but when is okay and when is it not 
            DispErr(exp) 'for now just display the errror            
            MsgBox(exp.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Reads Folders, not Locations. No default is substituted, so an absent node gives "".
    ''' </summary>
    Public Function GetDocsLocation(ByVal US As String) As String
        'this is set in the user settings, otherwise default
        Dim d As XmlDocument
        d = New XmlDocument
        If FileLen(US) > 0 Then d.Load(US)
        GetDocsLocation = GetNodeText(d, "HSDRTI/Folders/DOCS")
    End Function
    ''' <summary>
    ''' The stored path is used only when it is non-empty and the Type attribute marked it as
    ''' alternative.
    ''' </summary>
    Public Function GetPayrollsFileLocation(ByVal APD As String, ByVal USF As String) As String
        Dim Type As String = ""
        Dim P As String = ""
        GetAltPayRollLoc(USF, Type, P)
        If P = "" Or Type = "Std" Then
            GetPayrollsFileLocation = StdPayrollsFile(APD)
        Else
            GetPayrollsFileLocation = P
        End If


    End Function
    ''' <summary>
    ''' "C:\App" or "C:\App\" both give "C:\App\Settings\Database\Payrolls.mdb". An empty APD gives
    ''' "\Settings\Database\Payrolls.mdb".
    ''' </summary>
    Public ReadOnly Property StdPayrollsFile(ByVal APD As String) As String
        Get
            StdPayrollsFile = APD
            If Right(StdPayrollsFile, 1) <> "\" Then StdPayrollsFile += "\"

            StdPayrollsFile += "Settings\Database\Payrolls.mdb"
        End Get
    End Property

    ''' <summary>
    ''' The outputs are set first, so an absent file or node returns "Std" and "".
    ''' </summary>
    Public Sub GetAltPayRollLoc(ByVal USF As String, ByRef Type As String, ByRef P As String)
        Type = "Std"
        P = ""
        ' Dir with no attributes finds normal files only, so a hidden settings file is treated as
        ' absent.
        If Dir(USF) <> "" Then
            Dim d As XmlDocument
            d = New XmlDocument
            If FileLen(USF) > 0 Then d.Load(USF)

            Dim n As XmlNode
            n = d.SelectSingleNode("HSDRTI/Locations/Payroll")
            If Not n Is Nothing Then
                Dim at As XmlNode
                at = n.SelectSingleNode("@Type")
                If Not at Is Nothing Then
                    ' The match ignores case. Any other value, including empty, means Std.
                    Select Case UCase(at.Value)
                        Case "A", "ALT", "ALTERNATIVE"
                            Type = "Alt"
                        Case Else
                            Type = "Std"
                    End Select
                End If

                P = n.InnerText
                at = Nothing
            End If
            n = Nothing
        End If

    End Sub


End Module
