' Keeps a registry file, DDLProducts.xml in the current working directory, that lists each
' satellite's version and the names and versions of its files. AddFiles and SaveCurrentDLLs both
' follow the same sequence: LoadXML, drop that satellite's old entries, append fresh ones, then
' SaveXML rewrites the whole file. Because old entries are dropped first, registering a satellite
' again replaces its rows instead of duplicating them. Every failure is rethrown as a new
' Exception that keeps only the original message, with a Spanish prefix.
Imports System.IO
Imports System.Xml.Serialization

Namespace Classes
Public Class CLS_ProductsDLL

    Public Const filename As String = "DDLProducts.xml"
    Public Class SateliteInfo

        Public Property NameSatelite As String
        Public Property VersionSatelite As String
        Public Property NameDll As String
        Public Property VersionDll As String

    End Class

    ''' <summary>
    ''' If Archivos is Nothing, the loop throws and the error is wrapped. An empty array removes the
    ''' satellite from the registry entirely.
    ''' </summary>
    Public Shared Sub AddFiles(Satellite As String, Version As String, Archivos() As ProductsService.CLS_ArchivoInfo)

        ' Any failure here, including load or save errors, is passed to the caller.
        Try
            Dim Sat = LoadXML()

            Dim List_Sat As List(Of SateliteInfo) = New List(Of SateliteInfo)

            If Sat IsNot Nothing Then
                ' Each loaded entry is copied into a new object before the list is filtered.
                For Each sat_i In Sat
                    Dim newsat As New SateliteInfo
                    newsat.NameSatelite = sat_i.NameSatelite
                    newsat.VersionSatelite = sat_i.VersionSatelite
                    newsat.NameDll = sat_i.NameDll
                    newsat.VersionDll = sat_i.VersionDll
                    List_Sat.Add(newsat)
                Next

            End If
            ' Suppose satellite A has three rows and is registered again with two files: A ends up
            ' with exactly two rows.
            If List_Sat.Count > 0 Then List_Sat.RemoveAll(Function(f) f.NameSatelite = Satellite)
            For Each arch In Archivos
                Dim newsat As New SateliteInfo
                newsat.NameSatelite = Satellite
                newsat.VersionSatelite = Version
                newsat.NameDll = arch.Nombre
                newsat.VersionDll = arch.Version
                List_Sat.Add(newsat)
            Next

            SaveXML(List_Sat)
        Catch ex As Exception
            Throw New Exception($"Error al registrar archivos {ex.Message}")
        End Try


    End Sub

    ''' <summary>
    ''' Returns Nothing when the file does not exist, so callers must check for Nothing rather than
    ''' for an empty list.
    ''' </summary>
    Public Shared Function LoadXML() As List(Of SateliteInfo)
        Try

            Dim ddlcurrent
            ddlcurrent = Nothing
            Dim XmlFile As String = IO.Path.Combine(Environment.CurrentDirectory, filename)
            If File.Exists(XmlFile) Then
                Using sr As New StreamReader(XmlFile)
                    Dim x As New XmlSerializer(GetType(List(Of SateliteInfo)))
                    ddlcurrent = x.Deserialize(sr)
                End Using
            End If
            Return ddlcurrent
        Catch ex As Exception
            Throw New Exception($"Error al cargar archvio {ex.Message}")
        End Try
    End Function

    Public Shared Sub SaveXML(Satelite As List(Of SateliteInfo))
        Try
            If Satelite Is Nothing Then Satelite = New List(Of SateliteInfo)
            ' Serializes into memory before writing. If Serialize throws, the existing file is
            ' left untouched.
            Using ms As New MemoryStream(),
                  sw As New StreamWriter(ms, System.Text.Encoding.UTF8)
                Dim x As New XmlSerializer(Satelite.GetType())
                x.Serialize(sw, Satelite)

                File.WriteAllBytes(IO.Path.Combine(Environment.CurrentDirectory, filename), ms.ToArray())
            End Using
        Catch ex As Exception
            Throw New Exception($"Error al generar archivo {ex.Message}")
        End Try
    End Sub


    Public Shared Sub SaveCurrentDLLs()
        Try
            Dim ddlcurrent = LoadXML()
            Dim List_Sat As List(Of SateliteInfo)
            If ddlcurrent IsNot Nothing Then
                ' The loaded list is modified in place, not copied.
                List_Sat = ddlcurrent
                List_Sat.RemoveAll(Function(f) f.NameSatelite = "Chk_Net Base")
            Else
                List_Sat = New List(Of SateliteInfo)
            End If


            ' The startup path scanned here can differ from the working directory where the XML is
            ' read and written.
            Dim di As New DirectoryInfo(Application.StartupPath)
            Dim files = di.GetFiles()
            Dim vers = "1.0.0.0"
            Dim exePath As String = $"{Application.StartupPath}\Chk_Net.exe"
            If File.Exists(exePath) Then
                vers = FileVersionInfo.GetVersionInfo(exePath).FileVersion
            End If
            For Each chk_f In files
                Dim newsat As New SateliteInfo
                newsat.NameSatelite = "Chk_Net Base"
                newsat.VersionSatelite = vers
                newsat.NameDll = chk_f.Name
                newsat.VersionDll = vers
                List_Sat.Add(newsat)
            Next

            SaveXML(List_Sat)
        Catch ex As Exception
            Throw New Exception($"Error al guardar archivos actuales {ex.Message}")
        End Try
    End Sub

End Class
End Namespace
