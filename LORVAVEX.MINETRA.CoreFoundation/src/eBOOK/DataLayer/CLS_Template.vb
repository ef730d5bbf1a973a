' Data-access methods for document templates: they check a template's structure in CE02PLANTILLAS,
' turn a list of template field objects into one SQL script of inserts and updates and run it in a
' single call, read one column of a CE01DOCS row, and search CE01DOCS by example. Every query is
' built as text and run through SqlHelper, on CONFIG.SystemConnectionString unless a connection
' string is passed in; the shorter overloads only forward to the connection-string overloads. The
' search methods compare a filled-in CLS_Template with a freshly constructed one and filter only
' on properties that differ, plus status. Failures are written to the console and, except in
' SimpleHelp_FindBy, rethrown as a new exception carrying only the original message.
Option Strict Off
Option Explicit On

Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.BusinessLayer
Imports System.Text
Namespace eBook.DataLayer
Partial Public Class CLS_Template
    Inherits CLS_CONF_DOC

#Region "Binding Fields"

#End Region

#Region "Relaciones"
#End Region

#Region "Specializations"
#End Region

#Region "Constructors"


#End Region

#Region "Other Methods"
    ''' <summary>
    ''' Runs the check on the system connection string.
    ''' </summary>
    Public Function CheckRelatedBookStruct() As Integer
        Return CheckRelatedBookStruct(CONFIG.SystemConnectionString)
    End Function


    ''' <summary>
    ''' Returns the CODPLANTILLAS value of the first matching CE02PLANTILLAS row, converted to
    ''' Integer under Option Strict Off. The same field m_cve_doc supplies the value of each
    ''' condition and is written into the SQL text unquoted.
    ''' </summary>
    Public Function CheckRelatedBookStruct(ByVal ConnString As String) As Integer
        Try
            Return SqlHelper.ExecuteScalar(" SELECT CODPLANTILLAS FROM CE02PLANTILLAS " & _
           " WHERE CVE_DOC = " & m_cve_doc & " AND CVE_BLOQ = " & m_cve_doc & _
           " AND SECCION IN(" & m_cve_doc & "," & m_cve_doc & "," & m_cve_doc & "," & m_cve_doc & ")" & _
           " AND CAMPO = " & m_cve_doc & " ", ConnString)
        Catch ex As Exception
            ' Only the message text reaches the caller: the new exception has no inner exception,
            ' so the original type and stack trace are not passed on.
            Dim localErrMessage As String = String.Format("TemplateDAL.CheckRelatedBookStruct method fails." & vbNewLine & "DETAILS:" & vbNewLine & "{0}", ex.Message)
            Console.WriteLine(localErrMessage)
            Throw New Exception(localErrMessage)
        End Try
    End Function

    ''' <summary>
    ''' Uses the system connection string; the two-argument overload builds and runs the script.
    ''' </summary>
    Public Function VerifyTemplateFields(ByVal Fields As ArrayList) As Integer
        Return VerifyTemplateFields(CONFIG.SystemConnectionString, Fields)
    End Function

    ''' <summary>
    ''' Builds one SQL script from Fields and runs it as a single ExecuteNonQuery batch, returning
    ''' that call's result. Items are matched by exact runtime type, so a subclass of
    ''' CLS_TemplateFieldInfo, or a class two levels below CLS_BaseTemplateField, adds nothing to
    ''' the script.
    ''' </summary>
    Public Function VerifyTemplateFields(ByVal ConnString As String, ByVal Fields As ArrayList) As Integer
        ' Declared outside Try so the catch block can log and save the script; it stays empty if
        ' the failure happens while the script is still being assembled.
        Dim scriptString As String = String.Empty
        Try
            If Fields IsNot Nothing AndAlso Fields.Count > 0 Then
                Dim sbScript As New System.Text.StringBuilder
                ' A Nothing item makes GetType throw, and the whole call then ends in the catch
                ' block with nothing executed.
                For Each fieldInstance As Object In Fields
                    If GetType(CLS_TemplateFieldInfo).Equals(fieldInstance.GetType()) Then
                        Dim tmpField As CLS_TemplateFieldInfo = DirectCast(fieldInstance, CLS_TemplateFieldInfo)

                        ' Only GRID fields produce SQL, and the test ignores case and padding, so
                        ' " grid " matches; any other FieldType leaves the item out. FieldType
                        ' must not be Nothing, or Trim throws.
                        Dim fldFormat As String = tmpField.FieldType.Trim.ToUpper
                        If fldFormat = "GRID" Then
                            ' A new CLS_DOC_CVE02 is made for each GRID field and given the
                            ' caller's connection string before it builds the insert and update
                            ' text.
                            Dim tmpDocument As New CLS_DOC_CVE02
                            tmpDocument.ConnectionString = ConnString
                            ' Each block starts with an SQL comment naming table, section and
                            ' field, so the saved script can be read back item by item.
                            sbScript.AppendLine(String.Format("--Tabla {0}, Seccion {1}, Campo {2}", tmpField.TemplateId, tmpField.SectionType, tmpField.FieldName))
                            sbScript.AppendLine(tmpDocument.GetInsertScript(CType(fieldInstance, CLS_TemplateFieldInfo)))
                            ' This SQL comment line sits between the insert text and the update
                            ' text; it tells the script's reader that the following script may be
                            ' uncommented when the business rule calls for it and the field is
                            ' coded correctly.
                            sbScript.AppendLine(vbNewLine & "--si la regla de negocio lo indica y la codificacion del campo es correcta, puede descomentar el siguiente script")
                            sbScript.AppendLine(tmpDocument.GetUpdateScript(CType(fieldInstance, CLS_TemplateFieldInfo)))
                        End If
                        tmpField = Nothing
                    ElseIf GetType(CLS_BaseTemplateField).Equals(fieldInstance.GetType.BaseType) Then
                        Dim tmpField As CLS_BaseTemplateField = DirectCast(fieldInstance, CLS_BaseTemplateField)
                        ' Overwrites the item's Cve_Doc with this template's key, changing the
                        ' object the caller passed in; the check below therefore tests this
                        ' template's Cve_Doc, which must be above zero for any such item to add
                        ' SQL.
                        tmpField.Cve_Doc = Me.Cve_Doc
                        ' Items with a Nothing or blank Nombre, or whose Tipo_Sec converts to
                        ' empty text, are skipped without error; for example, Nombre "  " trims to
                        ' empty, so nothing is appended.
                        If tmpField.Cve_Doc > 0 AndAlso tmpField.Nombre IsNot Nothing AndAlso tmpField.Nombre.Trim <> String.Empty AndAlso CStr(tmpField.Tipo_Sec) <> String.Empty Then
                            ' Within this branch only CLS_DOC_GRL01 and CLS_Doc_Num03 produce SQL;
                            ' their update text is keyed by the same Cve_Doc, Tipo_Sec and Nombre
                            ' shown in the header line.
                            If GetType(CLS_DOC_GRL01).Equals(fieldInstance.GetType()) Then
                                sbScript.AppendLine(String.Format("--Tabla {0}, Seccion {1}, Campo {2}", tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre))
                                sbScript.AppendLine(CType(fieldInstance, CLS_DOC_GRL01).GetInsertScript())
                                sbScript.AppendLine(vbNewLine & "--si la regla de negocio lo indica y la codificacion del campo es correcta, puede descomentar el siguiente script")
                                sbScript.AppendLine(CType(fieldInstance, CLS_DOC_GRL01).GetUpdateScript(tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre))
                            ElseIf GetType(CLS_Doc_Num03).Equals(fieldInstance.GetType()) Then
                                sbScript.AppendLine(String.Format("--Tabla {0}, Seccion {1}, Campo {2}", tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre))
                                sbScript.AppendLine(CType(fieldInstance, CLS_Doc_Num03).GetInsertScript())
                                sbScript.AppendLine(vbNewLine & "--si la regla de negocio lo indica y la codificacion del campo es correcta, puede descomentar el siguiente script")
                                sbScript.AppendLine(CType(fieldInstance, CLS_Doc_Num03).GetUpdateScript(tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre))
                            End If
                        End If
                        tmpField = Nothing
                    End If
                Next
                ' Copied before execution, so a failing ExecuteNonQuery still leaves the full
                ' script for the catch block to log and write out.
                scriptString = sbScript.ToString
                ' Items that add nothing are skipped silently, so this script can be empty. An
                ' empty script is not run and, as with no fields, the function yields 0.
                If sbScript.Length > 0 Then Return SqlHelper.ExecuteNonQuery(sbScript.ToString, ConnString)
            End If

        Catch ex As Exception
            ' In the format, {0} is the error message, {1} is vbNewLine and {2} is the script
            ' text.
            Dim localErrMessage As String = String.Format("VerifyTemplateFields() fails.{1}Details:{1}{0}{1}Script:{1}{2}", ex.Message, vbNewLine, scriptString)
            ' The script is written to VerifyTemplateFields.sql before rethrowing, so it can be
            ' inspected or run by hand; after a failure while building, this file receives empty
            ' text.
            CLS_FileAccess.WriteTextFile("VerifyTemplateFields.sql", scriptString)
            Console.WriteLine(localErrMessage)
            Throw New Exception(localErrMessage)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the two-argument overload, except that byCheckaModule is passed to every
    ''' GetUpdateScript call; insert text is built identically, and an empty script likewise returns
    ''' 0 without running.
    ''' </summary>
    Public Function VerifyTemplateFields(ByVal ConnString As String, ByVal Fields As ArrayList, ByVal byCheckaModule As Boolean) As Integer
        Dim scriptString As String = String.Empty
        Try
            If Fields IsNot Nothing AndAlso Fields.Count > 0 Then
                Dim sbScript As New System.Text.StringBuilder
                For Each fieldInstance As Object In Fields
                    If GetType(CLS_TemplateFieldInfo).Equals(fieldInstance.GetType()) Then
                        Dim tmpField As CLS_TemplateFieldInfo = DirectCast(fieldInstance, CLS_TemplateFieldInfo)

                        Dim fldFormat As String = tmpField.FieldType.Trim.ToUpper
                        If fldFormat = "GRID" Then
                            Dim tmpDocument As New CLS_DOC_CVE02
                            tmpDocument.ConnectionString = ConnString
                            sbScript.AppendLine(String.Format("--Tabla {0}, Seccion {1}, Campo {2}", tmpField.TemplateId, tmpField.SectionType, tmpField.FieldName))
                            sbScript.AppendLine(tmpDocument.GetInsertScript(CType(fieldInstance, CLS_TemplateFieldInfo)))
                            sbScript.AppendLine(vbNewLine & "--si la regla de negocio lo indica y la codificacion del campo es correcta, puede descomentar el siguiente script")
                            sbScript.AppendLine(tmpDocument.GetUpdateScript(CType(fieldInstance, CLS_TemplateFieldInfo), byCheckaModule))
                        End If
                        tmpField = Nothing
                    ElseIf GetType(CLS_BaseTemplateField).Equals(fieldInstance.GetType.BaseType) Then
                        Dim tmpField As CLS_BaseTemplateField = DirectCast(fieldInstance, CLS_BaseTemplateField)
                        ' As in the other overload, this replaces the caller's Cve_Doc with this
                        ' template's.
                        tmpField.Cve_Doc = Me.Cve_Doc
                        If tmpField.Cve_Doc > 0 AndAlso tmpField.Nombre IsNot Nothing AndAlso tmpField.Nombre.Trim <> String.Empty AndAlso CStr(tmpField.Tipo_Sec) <> String.Empty Then
                            If GetType(CLS_DOC_GRL01).Equals(fieldInstance.GetType()) Then
                                sbScript.AppendLine(String.Format("--Tabla {0}, Seccion {1}, Campo {2}", tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre))
                                sbScript.AppendLine(CType(fieldInstance, CLS_DOC_GRL01).GetInsertScript())
                                sbScript.AppendLine(vbNewLine & "--si la regla de negocio lo indica y la codificacion del campo es correcta, puede descomentar el siguiente script")
                                sbScript.AppendLine(CType(fieldInstance, CLS_DOC_GRL01).GetUpdateScript(tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre, byCheckaModule))
                            ElseIf GetType(CLS_Doc_Num03).Equals(fieldInstance.GetType()) Then
                                sbScript.AppendLine(String.Format("--Tabla {0}, Seccion {1}, Campo {2}", tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre))
                                sbScript.AppendLine(CType(fieldInstance, CLS_Doc_Num03).GetInsertScript())
                                sbScript.AppendLine(vbNewLine & "--si la regla de negocio lo indica y la codificacion del campo es correcta, puede descomentar el siguiente script")
                                sbScript.AppendLine(CType(fieldInstance, CLS_Doc_Num03).GetUpdateScript(tmpField.Cve_Doc, tmpField.Tipo_Sec, tmpField.Nombre, byCheckaModule))
                            End If
                        End If
                        tmpField = Nothing
                    End If
                Next
                scriptString = sbScript.ToString
                If sbScript.Length > 0 Then Return SqlHelper.ExecuteNonQuery(sbScript.ToString, ConnString)
            End If
        Catch ex As Exception
            Dim localErrMessage As String = String.Format("VerifyTemplateFields() fails.{1}Details:{1}{0}{1}Script:{1}{2}", ex.Message, vbNewLine, scriptString)
            CLS_FileAccess.WriteTextFile("VerifyTemplateFields.sql", scriptString)
            Console.WriteLine(localErrMessage)
            Throw New Exception(localErrMessage)
        End Try
    End Function

    ''' <summary>
    ''' Reads the ULT_PASW column of the CE01DOCS row with the given CVE_DOC, always on the system
    ''' connection string. TemplateId is an Integer, so it enters the SQL as digits and needs no
    ''' quoting.
    ''' </summary>
    Public Function GetLastLetter(ByVal TemplateId As Integer) As String
        Try
            Return SqlHelper.ExecuteScalar(String.Format(" SELECT ULT_PASW FROM CE01DOCS WHERE CVE_DOC={0} ", TemplateId), CONFIG.SystemConnectionString)
        Catch ex As Exception
            Dim localErrMessage As String = String.Format("GetLastLetter() fails." & vbNewLine & "Details:" & vbNewLine & "{0}", ex.Message)
            Console.WriteLine(localErrMessage)
            Throw New Exception(localErrMessage)
        End Try
    End Function

    ''' <summary>
    ''' Query-by-example search over CE01DOCS. Being Shared and Shadows, it hides any base-class
    ''' FindBy of the same name, so the class named at the call decides which one runs. It returns
    ''' one CLS_Template per matching row; when nothing matches, control leaves the Try and the
    ''' function returns Nothing rather than an empty array.
    ''' </summary>
    Public Shared Shadows Function FindBy(ByVal Template As CLS_Template) As CLS_Template()
        Dim Campos As String = String.Empty
        Try
            If Template IsNot Nothing Then
                ' A freshly constructed template supplies the defaults; a property becomes a
                ' criterion only when it differs from its default, so a property deliberately set
                ' to its default value cannot be searched for.
                Dim objDefault As New CLS_Template
                ' Numeric properties are concatenated into the SQL unquoted.
                If Template.Alto_Pnlenc <> objDefault.Alto_Pnlenc Then
                    ' AND is prefixed only once Campos already holds a condition, so the first
                    ' condition gets none; each block below follows this pattern.
                    If Campos.Trim = String.Empty Then
                        Campos &= " ALTO_PNLENC=" & Template.Alto_Pnlenc
                    Else
                        Campos &= " AND ALTO_PNLENC=" & Template.Alto_Pnlenc
                    End If
                End If
                If Template.Common_Template <> objDefault.Common_Template Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " COMMON_TEMPLATE=" & Template.Common_Template
                    Else
                        Campos &= " AND COMMON_TEMPLATE=" & Template.Common_Template
                    End If
                End If
                If Template.Cve_Bloq <> objDefault.Cve_Bloq Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " CVE_BLOQ=" & Template.Cve_Bloq
                    Else
                        Campos &= " AND CVE_BLOQ=" & Template.Cve_Bloq
                    End If
                End If
                If Template.Cve_Doc <> objDefault.Cve_Doc Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " CVE_DOC=" & Template.Cve_Doc
                    Else
                        Campos &= " AND CVE_DOC=" & Template.Cve_Doc
                    End If
                End If
                ' Text properties are compared trimmed and upper-cased, so a value that differs
                ' from the default only in case or padding is not used; the SQL gets the untrimmed
                ' value through sqlEscape, in single quotes. Desc_Doc must not be Nothing on
                ' either object, or Trim throws and the search fails.
                If Template.Desc_Doc.Trim.ToUpper <> objDefault.Desc_Doc.Trim.ToUpper Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " DESC_DOC='" & sqlEscape(Template.Desc_Doc) & "'"
                    Else
                        Campos &= " AND DESC_DOC='" & sqlEscape(Template.Desc_Doc) & "'"
                    End If
                End If
                ' ESTATUS is added unconditionally, so every search filters on the template's
                ' status even when it equals the default, and Campos is never empty after this
                ' point.
                If Campos.Trim = String.Empty Then
                    Campos &= " ESTATUS='" & sqlEscape(Template.Estatus) & "'"
                Else
                    Campos &= " AND ESTATUS='" & sqlEscape(Template.Estatus) & "'"
                End If
                If Template.PlantillaPadre <> objDefault.PlantillaPadre Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " PLANTILLA_PADRE =" & Template.PlantillaPadre
                    Else
                        Campos &= " AND PLANTILLA_PADRE =" & Template.PlantillaPadre
                    End If
                End If

                If Template.Reporte.Trim.ToUpper <> objDefault.Reporte.Trim.ToUpper Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " REPORTE='" & sqlEscape(Template.Reporte) & "'"
                    Else
                        Campos &= " AND REPORTE='" & sqlEscape(Template.Reporte) & "'"
                    End If
                End If
                ' Tipo_Doc is written as its Integer value through CInt.
                If Template.Tipo_Doc <> objDefault.Tipo_Doc Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " TIPO_DOC=" & CInt(Template.Tipo_Doc)
                    Else
                        Campos &= " AND TIPO_DOC=" & CInt(Template.Tipo_Doc)
                    End If
                End If
                ' Ult_Acc is compared with a plain <>, without trimming or case folding, then
                ' escaped and quoted.
                If Template.Ult_Acc <> objDefault.Ult_Acc Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " ULT_ACC='" & sqlEscape(Template.Ult_Acc) & "'"
                    Else
                        Campos &= " AND ULT_ACC='" & sqlEscape(Template.Ult_Acc) & "'"
                    End If
                End If
                If Template.Ult_Pasw.Trim.ToUpper <> objDefault.Ult_Pasw.Trim.ToUpper Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " ULT_PASW='" & sqlEscape(Template.Ult_Pasw) & "'"
                    Else
                        Campos &= " AND ULT_PASW='" & sqlEscape(Template.Ult_Pasw) & "'"
                    End If
                End If
                ' Version is compared case-insensitively with String.Compare, which, unlike the
                ' Trim-based checks, also accepts Nothing.
                If String.Compare(Template.Version, objDefault.Version, True) <> 0 Then
                    If Campos.Trim = String.Empty Then
                        Campos &= String.Format(" VERSION='{0}'", sqlEscape(Template.Version))
                    Else
                        Campos &= String.Format(" AND VERSION='{0}'", sqlEscape(Template.Version))
                    End If
                End If
                ' Example: if only Cve_Doc differs from the default and is 5, Campos is "
                ' CVE_DOC=5 AND ESTATUS='…'" with the escaped status, and the query becomes SELECT
                ' CVE_DOC FROM CE01DOCS WHERE followed by those two conditions.
                If Campos.Trim <> String.Empty Then
                    Campos = String.Format(" WHERE {0}", Campos)
                Else
                    Campos = ""
                End If
                ' A Nothing or empty table leads to the Nothing return described above.
                Dim tmpReader As Data.DataTable = SqlHelper.ExecuteDatatable("SELECT CVE_DOC FROM CE01DOCS" & Campos, CONFIG.SystemConnectionString)
                If tmpReader IsNot Nothing AndAlso tmpReader.Rows.Count > 0 Then
                    ' Starts empty with upper bound -1; each row grows it by one with ReDim
                    ' Preserve, so for the first row Length 0 becomes 1 and the item lands at
                    ' index 0.
                    Dim tmpCollection(-1) As CLS_Template
                    For Each dr As DataRow In tmpReader.Rows
                        ReDim Preserve tmpCollection(tmpCollection.Length)
                        ' The CLS_Template constructor that takes a CVE_DOC runs once per returned
                        ' row.
                        tmpCollection(tmpCollection.Length - 1) = New CLS_Template(CInt(dr.Item("CVE_DOC")))
                    Next
                    Return tmpCollection
                End If
            Else
                ' This exception is caught by the catch block below, so the caller sees it inside
                ' the "Template.FindBy Method fails (SQL)." message.
                Throw New Exception("No se Especificaron los criterios de Busqueda...")
            End If
        Catch ex As Exception
            Dim localErrMessage As String = String.Format("Template.FindBy Method fails (SQL)." & vbNewLine & "DETAILS:" & vbNewLine & "{0}", ex.Message)
            Console.WriteLine(localErrMessage)
            Throw New Exception(localErrMessage)
        End Try

    End Function

    ''' <summary>
    ''' Lighter variant of FindBy with the same criteria rules: it selects only CVE_DOC and
    ''' DESC_DOC, sorts by CVE_DOC, and fills parameterless CLS_Template objects with just those two
    ''' values. It does not rethrow: a Nothing argument or any failure is written to the console and
    ''' the function returns Nothing, as it also does when no row matches.
    ''' </summary>
    Public Shared Shadows Function SimpleHelp_FindBy(ByVal Template As CLS_Template) As CLS_Template()
        Dim Campos As String = String.Empty
        Try
            If Template IsNot Nothing Then
                Dim objDefault As New CLS_Template
                If Template.Alto_Pnlenc <> objDefault.Alto_Pnlenc Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " ALTO_PNLENC=" & Template.Alto_Pnlenc
                    Else
                        Campos &= " AND ALTO_PNLENC=" & Template.Alto_Pnlenc
                    End If
                End If
                If Template.Common_Template <> objDefault.Common_Template Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " COMMON_TEMPLATE=" & Template.Common_Template
                    Else
                        Campos &= " AND COMMON_TEMPLATE=" & Template.Common_Template
                    End If
                End If
                If Template.Cve_Bloq <> objDefault.Cve_Bloq Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " CVE_BLOQ=" & Template.Cve_Bloq
                    Else
                        Campos &= " AND CVE_BLOQ=" & Template.Cve_Bloq
                    End If
                End If
                If Template.Cve_Doc <> objDefault.Cve_Doc Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " CVE_DOC=" & Template.Cve_Doc
                    Else
                        Campos &= " AND CVE_DOC=" & Template.Cve_Doc
                    End If
                End If
                If Template.Desc_Doc.Trim.ToUpper <> objDefault.Desc_Doc.Trim.ToUpper Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " DESC_DOC='" & sqlEscape(Template.Desc_Doc) & "'"
                    Else
                        Campos &= " AND DESC_DOC='" & sqlEscape(Template.Desc_Doc) & "'"
                    End If
                End If
                If Campos.Trim = String.Empty Then
                    Campos &= " ESTATUS='" & sqlEscape(Template.Estatus) & "'"
                Else
                    Campos &= " AND ESTATUS='" & sqlEscape(Template.Estatus) & "'"
                End If
                If Template.PlantillaPadre <> objDefault.PlantillaPadre Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " PLANTILLA_PADRE =" & Template.PlantillaPadre
                    Else
                        Campos &= " AND PLANTILLA_PADRE =" & Template.PlantillaPadre
                    End If
                End If

                If Template.Reporte.Trim.ToUpper <> objDefault.Reporte.Trim.ToUpper Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " REPORTE='" & sqlEscape(Template.Reporte) & "'"
                    Else
                        Campos &= " AND REPORTE='" & sqlEscape(Template.Reporte) & "'"
                    End If
                End If
                If Template.Tipo_Doc <> objDefault.Tipo_Doc Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " TIPO_DOC=" & CInt(Template.Tipo_Doc)
                    Else
                        Campos &= " AND TIPO_DOC=" & CInt(Template.Tipo_Doc)
                    End If
                End If
                If Template.Ult_Acc <> objDefault.Ult_Acc Then
                    If Campos.Trim = String.Empty Then
                        Campos &= String.Format(" ULT_ACC='{0}'", sqlEscape(Template.Ult_Acc))
                    Else
                        Campos &= String.Format(" AND ULT_ACC='{0}'", sqlEscape(Template.Ult_Acc))
                    End If
                End If
                ' VERSION comes before ULT_PASW here, the reverse of FindBy; since all conditions
                ' are joined with AND, the order does not change which rows match.
                If String.Compare(Template.Version, objDefault.Version, True) <> 0 Then
                    If Campos.Trim = String.Empty Then
                        Campos &= String.Format(" VERSION='{0}'", sqlEscape(Template.Version))
                    Else
                        Campos &= String.Format(" AND VERSION='{0}'", sqlEscape(Template.Version))
                    End If
                End If
                If Template.Ult_Pasw.Trim.ToUpper <> objDefault.Ult_Pasw.Trim.ToUpper Then
                    If Campos.Trim = String.Empty Then
                        Campos &= " ULT_PASW='" & sqlEscape(Template.Ult_Pasw) & "'"
                    Else
                        Campos &= " AND ULT_PASW='" & sqlEscape(Template.Ult_Pasw) & "'"
                    End If
                End If
                If Campos.Trim <> String.Empty Then
                    ' ORDER BY is attached only in this branch; because ESTATUS is always added,
                    ' this is the branch taken.
                    Campos = " WHERE " & Campos & " ORDER BY CVE_DOC "
                Else
                    Campos = ""
                End If
                Dim tmpReader As Data.DataTable = SqlHelper.ExecuteDatatable("SELECT CVE_DOC, DESC_DOC FROM CE01DOCS" & Campos, CONFIG.SystemConnectionString)
                If tmpReader IsNot Nothing AndAlso tmpReader.Rows.Count > 0 Then
                    Dim tmpCollection(-1) As CLS_Template
                    For Each dr As DataRow In tmpReader.Rows
                        ReDim Preserve tmpCollection(tmpCollection.Length)
                        tmpCollection(tmpCollection.Length - 1) = New CLS_Template()
                        tmpCollection(tmpCollection.Length - 1).Cve_Doc = CInt(dr.Item("CVE_DOC"))
                        ' DESC_DOC is trimmed when read, so padded column values come back without
                        ' surrounding spaces.
                        tmpCollection(tmpCollection.Length - 1).Desc_Doc = dr.Item("DESC_DOC").ToString.Trim
                    Next
                    Return tmpCollection
                End If
            Else
                System.Console.WriteLine("No se Especificaron los criterios de Busqueda...")
            End If
        Catch ex As Exception
            ' Logs the failing method's name from TargetSite together with the message; nothing is
            ' rethrown, so control reaches End Function and Nothing is returned.
            System.Console.WriteLine(String.Format("----------------------- ERROR AL HACER FIND DE {0} --------------------------" & vbNewLine & "Mensaje: {1}", ex.TargetSite.Name, ex.Message))
        End Try
    End Function
#End Region

End Class
End Namespace
