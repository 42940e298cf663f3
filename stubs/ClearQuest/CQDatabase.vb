' Stand-in for a ClearQuest user database: one database kept in a plain XML data file, holding the
' database name, the user who logs in, the users, the enabled packages, the record types (fields
' with type, requiredness, choice list and reference target; actions with their types) and the
' records. The file is the environment variable CQ_DATA_FILE, or ClearQuestData.xml beside this
' assembly. Each login reads the file; each commit or delete writes it back.
Imports System.IO
Imports System.Xml

Namespace ClearQuestStandIn

    ' A field of a record type. FieldType: 1 string, 3 integer, 4 date-time, 5 reference,
    ' 6 reference list.
    Public Class CQFieldDef
        Public Property Name As String
        Public Property FieldType As Integer
        Public Property Required As Boolean
        Public Property Choices As ArrayList        ' Nothing when the field has no choice list
        Public Property Reference As String         ' the record type a reference field points at
    End Class

    Public Class CQRecordType
        Public Property Name As String
        Public Property Package As String
        Public Property Family As String
        Public Property Fields As New ArrayList      ' CQFieldDef, in file order
        Public Property Actions As New ArrayList     ' action names, in file order
        Public Property ActionTypes As New Hashtable ' action name -> action type

        Public Function Field(ByVal FieldName As String) As CQFieldDef
            For Each f As CQFieldDef In Fields
                If f.Name = FieldName Then Return f
            Next
            Return Nothing
        End Function
    End Class

    ' A record. Its Id is the display name; a user's Id is the login name.
    Public Class CQRecord
        Public Property RecordType As String
        Public Property DbId As Integer
        Public Property Id As String
        Public Property Values As New Hashtable      ' field name -> text
    End Class

    Public Class CQDatabase
        Public Property Path As String
        Public Property Name As String
        Public Property User As String
        Public Property Packages As New ArrayList    ' OAdPackageRev
        Public Property RecordTypes As New ArrayList ' CQRecordType; "users" is one of them
        Public Property Records As New ArrayList     ' CQRecord, users included

        Public Shared Function DataFilePath() As String
            Dim p As String = Environment.GetEnvironmentVariable("CQ_DATA_FILE")
            If p = "" Then
                p = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(CQDatabase).Assembly.Location), "ClearQuestData.xml")
            End If
            Return p
        End Function

        Public Shared Function Load(ByVal FilePath As String) As CQDatabase
            Dim doc As New XmlDocument
            doc.Load(FilePath)
            Dim root As XmlElement = doc.DocumentElement
            Dim db As New CQDatabase
            db.Path = FilePath
            db.Name = root.GetAttribute("name")
            db.User = root.GetAttribute("user")

            ' Users are the records of the built-in record type "users".
            Dim users As New CQRecordType
            users.Name = "users"
            users.Fields.Add(New CQFieldDef With {.Name = "login_name", .FieldType = 1, .Required = True})
            users.Fields.Add(New CQFieldDef With {.Name = "is_active", .FieldType = 3})
            db.RecordTypes.Add(users)

            For Each e As XmlElement In root.SelectNodes("user")
                Dim u As New CQRecord
                u.RecordType = "users"
                u.Id = e.GetAttribute("login_name")
                u.Values("login_name") = u.Id
                u.Values("is_active") = e.GetAttribute("is_active")
                db.Records.Add(u)
            Next
            For Each e As XmlElement In root.SelectNodes("package")
                db.Packages.Add(New OAdPackageRev(e.GetAttribute("name"), e.GetAttribute("rev")))
            Next
            For Each e As XmlElement In root.SelectNodes("recordtype")
                Dim rt As New CQRecordType
                rt.Name = e.GetAttribute("name")
                rt.Package = e.GetAttribute("package")
                rt.Family = e.GetAttribute("family")
                For Each fe As XmlElement In e.SelectNodes("field")
                    Dim f As New CQFieldDef
                    f.Name = fe.GetAttribute("name")
                    f.FieldType = CInt(fe.GetAttribute("type"))
                    f.Required = (fe.GetAttribute("required") = "1")
                    f.Reference = fe.GetAttribute("reference")
                    If fe.SelectNodes("choice").Count > 0 Then
                        f.Choices = New ArrayList
                        For Each c As XmlElement In fe.SelectNodes("choice")
                            f.Choices.Add(c.InnerText)
                        Next
                    End If
                    rt.Fields.Add(f)
                Next
                For Each ae As XmlElement In e.SelectNodes("action")
                    rt.Actions.Add(ae.GetAttribute("name"))
                    rt.ActionTypes(ae.GetAttribute("name")) = CInt(ae.GetAttribute("type"))
                Next
                db.RecordTypes.Add(rt)
            Next
            For Each e As XmlElement In root.SelectNodes("record")
                Dim r As New CQRecord
                r.RecordType = e.GetAttribute("type")
                r.DbId = CInt(e.GetAttribute("dbid"))
                r.Id = e.GetAttribute("id")
                For Each ve As XmlElement In e.SelectNodes("value")
                    r.Values(ve.GetAttribute("field")) = ve.InnerText
                Next
                db.Records.Add(r)
            Next
            Return db
        End Function

        ' Writes the whole database back to its file, in the layout Load reads.
        Public Sub Save()
            Dim settings As New XmlWriterSettings
            settings.Indent = True
            Using w As XmlWriter = XmlWriter.Create(Path, settings)
                w.WriteStartElement("database")
                w.WriteAttributeString("name", Name)
                w.WriteAttributeString("user", User)
                For Each u As CQRecord In RecordsOf("users")
                    w.WriteStartElement("user")
                    w.WriteAttributeString("login_name", u.Id)
                    w.WriteAttributeString("is_active", u.Values("is_active"))
                    w.WriteEndElement()
                Next
                For Each p As OAdPackageRev In Packages
                    w.WriteStartElement("package")
                    w.WriteAttributeString("name", p.PackageName)
                    w.WriteAttributeString("rev", p.RevString)
                    w.WriteEndElement()
                Next
                For Each rt As CQRecordType In RecordTypes
                    If rt.Name = "users" Then Continue For
                    w.WriteStartElement("recordtype")
                    w.WriteAttributeString("name", rt.Name)
                    w.WriteAttributeString("package", rt.Package)
                    w.WriteAttributeString("family", rt.Family)
                    For Each f As CQFieldDef In rt.Fields
                        w.WriteStartElement("field")
                        w.WriteAttributeString("name", f.Name)
                        w.WriteAttributeString("type", f.FieldType)
                        If f.Required Then w.WriteAttributeString("required", "1")
                        If f.Reference <> "" Then w.WriteAttributeString("reference", f.Reference)
                        If f.Choices IsNot Nothing Then
                            For Each c As String In f.Choices
                                w.WriteElementString("choice", c)
                            Next
                        End If
                        w.WriteEndElement()
                    Next
                    For Each a As String In rt.Actions
                        w.WriteStartElement("action")
                        w.WriteAttributeString("name", a)
                        w.WriteAttributeString("type", rt.ActionTypes(a))
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                Next
                For Each r As CQRecord In Records
                    If r.RecordType = "users" Then Continue For
                    w.WriteStartElement("record")
                    w.WriteAttributeString("type", r.RecordType)
                    w.WriteAttributeString("dbid", r.DbId)
                    w.WriteAttributeString("id", r.Id)
                    For Each f As CQFieldDef In RecordType(r.RecordType).Fields
                        If r.Values(f.Name) <> "" Then
                            w.WriteStartElement("value")
                            w.WriteAttributeString("field", f.Name)
                            w.WriteString(r.Values(f.Name))
                            w.WriteEndElement()
                        End If
                    Next
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
        End Sub

        Public Function RecordType(ByVal RecordTypeName As String) As CQRecordType
            For Each rt As CQRecordType In RecordTypes
                If rt.Name = RecordTypeName Then Return rt
            Next
            Return Nothing
        End Function

        Public Function RecordsOf(ByVal RecordTypeName As String) As ArrayList
            Dim list As New ArrayList
            For Each r As CQRecord In Records
                If r.RecordType = RecordTypeName Then list.Add(r)
            Next
            Return list
        End Function

        ' Finds a record by display name, or by database id when no display name matches.
        Public Function FindRecord(ByVal RecordTypeName As String, ByVal Key As String) As CQRecord
            For Each r As CQRecord In RecordsOf(RecordTypeName)
                If r.Id = Key Then Return r
            Next
            For Each r As CQRecord In RecordsOf(RecordTypeName)
                If CStr(r.DbId) = Key And r.DbId > 0 Then Return r
            Next
            Return Nothing
        End Function

        ' A new record gets the next database id and a display name made of the database name and
        ' that id, e.g. SAMPL00000004.
        Public Function AddRecord(ByVal RecordTypeName As String) As CQRecord
            Dim r As New CQRecord
            r.RecordType = RecordTypeName
            For Each o As CQRecord In Records
                If o.DbId > r.DbId Then r.DbId = o.DbId
            Next
            r.DbId += 1
            r.Id = Name & Format(r.DbId, "00000000")
            Records.Add(r)
            Return r
        End Function
    End Class

End Namespace
