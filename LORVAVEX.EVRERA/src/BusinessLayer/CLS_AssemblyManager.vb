' Loads a plugin DLL, either into the current application domain or into a separate one, then
' finds a type named CLS_PLUGIN and calls its Run method, which takes three strings. The outer
' class holds the optional domain, the loader and the file info. The nested DynamicLoader derives
' from MarshalByRefObject and does the reflection inside whichever domain created it, so calls
' from the outer class reach it through a proxy. LoadAssembly must run before VerifyRequirements
' or ExecuteOption. UnloadAssembly or Dispose releases a separate domain, and most failures are
' rethrown as plain exceptions carrying the inner message.
Imports System.IO
Imports System.Linq
Imports System.Reflection

Namespace BusinessLayer
  Public Class CLS_AssemblyManager
    Implements IDisposable

#Region " Declaraciones "
#Region " Variables "
#Region " Dominio "
    ''' <summary>
    ''' Set only by the two-argument LoadAssembly and left Nothing for a load into the current
    ''' domain. UnloadAssembly uses this to decide whether anything can be unloaded.
    ''' </summary>
    Private mMiDominio As AppDomain = Nothing
#End Region
#Region " Assembly "
    ''' <summary>
    ''' Holds either a local instance or a proxy into mMiDominio, and AssemblyIsLoaded reports only
    ''' whether it is set.
    ''' </summary>
    Private mDynamicLoader As DynamicLoader = Nothing
    Private mAssemblyInfo As FileInfo = Nothing
#End Region
#Region " Control "
    Private disposedValue As Boolean
#End Region
#End Region
#End Region
#Region " Propiedades "
    Public ReadOnly Property AssemblyIsLoaded() As Boolean
      Get
        Return (mDynamicLoader IsNot Nothing)
      End Get
    End Property
    Public ReadOnly Property AssemblyFileInfo() As FileInfo
      Get
        Return mAssemblyInfo
      End Get
    End Property
#End Region
#Region " Métodos "
#Region " Publicos "
    ''' <summary>
    ''' Loads straight into the current domain, where the assembly cannot be unloaded again. Any
    ''' separate domain created earlier stays in mMiDominio until a later UnloadAssembly, which also
    ''' clears these fields.
    ''' </summary>
    Public Sub LoadAssembly(ByVal AssemblyPath As String)
      Dim Assembly As FileInfo = DynamicLoader.GetAssemblyInfo(AssemblyPath)
      Dim Loader As New DynamicLoader
      Loader.LoadAssembly(Assembly.FullName)
      mDynamicLoader = Loader
      mAssemblyInfo = Assembly
    End Sub
    Public Sub LoadAssembly(ByVal NewDomainName As String, ByVal AssemblyPath As String)
      Try
        Dim Assembly As FileInfo = DynamicLoader.GetAssemblyInfo(AssemblyPath)
        Dim DomainName As String = NewDomainName
        ' With a blank name, the domain name comes from the file name without its extension,
        ' passed through Funciones.RemoveSpecialCharacters. For "C:\plugins\My Plugin.dll" the
        ' input is "My Plugin".
        If String.IsNullOrWhiteSpace(DomainName) Then DomainName = Funciones.RemoveSpecialCharacters(Path.GetFileNameWithoutExtension(Assembly.Name))
        ' The new domain shares the current base directory and configuration file, so it probes
        ' the same folder and reads the same settings. Code download is turned off.
        Dim ConfigDomain As New AppDomainSetup With {.ApplicationName = DomainName,
                                                     .ApplicationBase = AppDomain.CurrentDomain.BaseDirectory,
                                                     .DisallowBindingRedirects = False,
                                                     .DisallowCodeDownload = True,
                                                     .ConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
        Dim SecurityInfo As Security.Policy.Evidence = New Security.Policy.Evidence(AppDomain.CurrentDomain.Evidence)
        ' Releases any earlier separate domain before creating the next one, so the class holds at
        ' most one.
        UnloadAssembly()
        mMiDominio = AppDomain.CreateDomain(DomainName, SecurityInfo, ConfigDomain)
        ' Builds DynamicLoader inside the new domain from the assembly that contains this class
        ' and unwraps a proxy to it. The plugin assembly is then loaded in that domain, not this
        ' one.
        Dim Loader As DynamicLoader = TryCast(mMiDominio.CreateInstanceAndUnwrap(System.Reflection.Assembly.GetExecutingAssembly().FullName, GetType(DynamicLoader).FullName), DynamicLoader)
        Loader.LoadAssembly(Assembly.FullName)
        mDynamicLoader = Loader
        mAssemblyInfo = Assembly
      Catch ex As Exception
        ' Any failure, including creating the domain or the proxy, is reported with the Spanish
        ' prefix followed by the original message text.
        Throw New Exception(String.Format("No se pudo cargar el assembly en un dominio independiente." & vbNewLine & "{0}", ex.Message))
      End Try
    End Sub
    ''' <summary>
    ''' Does nothing after a load into the current domain, so those fields keep their values. If
    ''' AppDomain.Unload throws, the error is swallowed and the fields stay set, because they are
    ''' cleared only after Unload returns.
    ''' </summary>
    Public Sub UnloadAssembly()
      Try
        If mMiDominio IsNot Nothing Then
          AppDomain.Unload(mMiDominio)
          mMiDominio = Nothing
          mDynamicLoader = Nothing
          mAssemblyInfo = Nothing
        End If
      Catch
      End Try
    End Sub
    Public Sub VerifyRequirements()
      Try
        If mDynamicLoader Is Nothing Then Throw New Exception("El objeto DynamicLoader no existe.")
        mDynamicLoader.VerifyImplementations()
      Catch ex As Exception
        Throw New Exception(String.Format("{0}" & vbNewLine & "No se han seguido las indicaciones del assembly.", ex.Message))
      End Try
    End Sub
    Public Function ExecuteOption(ByVal Key As String, ByVal Params As String) As Object
      Try
        If mDynamicLoader Is Nothing Then Throw New Exception("El objeto DynamicLoader no existe.")
        Return mDynamicLoader.Execute(Key, Params)
      Catch ex As Exception
        Throw New Exception(String.Format("Ocurrió un error al tratar de ejecutar el assembly y el evento deseado." & vbNewLine & "{0}" & vbNewLine, ex.Message))
      End Try
    End Function
#End Region
#Region " Privados "
#End Region
#End Region
#Region "IDisposable Support"
    ' To detect redundant calls
    Protected Overridable Sub Dispose(disposing As Boolean)
      ' The flag makes a second Dispose call a no-op, so the domain is not unloaded twice.
      If Not disposedValue Then
        If disposing Then
          UnloadAssembly()
        End If
      End If
      disposedValue = True
    End Sub
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
      ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub
#End Region
#Region " Clase para cargado dinámico "
    Private NotInheritable Class DynamicLoader
      Inherits MarshalByRefObject

#Region " Declaraciones "
      Private mAssembly As [Assembly] = Nothing
#End Region
#Region " Métodos "
#Region " Publicos "
      Public Sub LoadAssembly(ByVal AssemblyPath As String)
        Dim AssemblyInfo = GetAssemblyInfo(AssemblyPath)
        ' BaseDirectory ends with a separator, so one is appended before this case-sensitive
        ' comparison. A DLL in the base directory is loaded by its simple name through normal
        ' probing; any other location goes through LoadFrom with the full path.
        If String.Equals(AssemblyInfo.DirectoryName & "\", AppDomain.CurrentDomain.BaseDirectory) Then
          mAssembly = [Assembly].Load(Path.GetFileNameWithoutExtension(AssemblyInfo.Name))
        Else
          mAssembly = [Assembly].LoadFrom(AssemblyInfo.FullName)
        End If
      End Sub
      ''' <summary>
      ''' Runs the same type and method lookup as Execute, without creating an instance, so the same
      ''' exceptions appear before any plugin code runs.
      ''' </summary>
      Public Sub VerifyImplementations()
        'Carga la clase
        Dim RunType = LoadRunType()
        'Carga el método
        LoadRunMethod(RunType)
      End Sub
      ''' <summary>
      ''' Each call finds the type and method again and builds a new instance through the public
      ''' parameterless constructor, so no instance state carries over between calls. The third
      ''' argument is the folder of the loaded DLL.
      ''' </summary>
      Public Function Execute(ByVal Key As String, ByVal Params As String) As Object
        'Carga la clase
        Dim RunType = LoadRunType()
        'Carga el método
        Dim RunMethod = LoadRunMethod(RunType)
        'Crea una instancia de la clase
        Dim RunClassInstance As Object = RunType.GetConstructor(Type.EmptyTypes).Invoke(New Object() {})
        'Ejecuta el método y retorna el resultado
        Return RunMethod.Invoke(RunClassInstance, New Object() {Key, Params, Path.GetDirectoryName(mAssembly.Location)})
      End Function
      ''' <summary>
      ''' Shared so the outer class can check the path before any domain exists. "C:\p\Tool" has no
      ''' extension and becomes "C:\p\Tool.dll". "C:\p\Tool.exe" is rejected, and ".DLL" passes
      ''' because the check lowercases the extension.
      ''' </summary>
      Public Shared Function GetAssemblyInfo(ByVal AssemblyPath As String) As FileInfo
        If String.IsNullOrWhiteSpace(AssemblyPath) Then Throw New Exception("La propiedad AssemblyPath no puede estar vacía.")
        'Valida el archivo
        Dim AssemblyInfo As New FileInfo(AssemblyPath)
        If String.IsNullOrWhiteSpace(AssemblyInfo.Extension) Then AssemblyInfo = New FileInfo(AssemblyPath & ".dll")
        If Not AssemblyInfo.Extension.ToLower = ".dll" Then Throw New Exception("El archivo especificado no es un Assembly.")
        If Not AssemblyInfo.Exists Then Throw New Exception(String.Format("El archivo especificado [{0}] no existe.", AssemblyInfo.FullName))
        'Devuelve la información obtenida
        Return AssemblyInfo
      End Function
#End Region
#Region " Privados "
      Private Function LoadRunType() As Type
        Try
          If mAssembly Is Nothing Then Throw New Exception("El objeto DynamicLoader no existe.")
          ' Matches the name without regard to case or namespace. If several types match, the
          ' first in DefinedTypes order is used.
          Dim Results = (From t In mAssembly.DefinedTypes Where t.Name.Equals("CLS_PLUGIN", StringComparison.OrdinalIgnoreCase)).ToArray()
          If Results.Length <= 0 Then Throw New Exception(String.Format("No se pudo encontrar el tipo 'CLS_PLUGIN' en el archivo [{0}].", mAssembly.Location))
          Return Results(0)
        Catch ex As Reflection.ReflectionTypeLoadException
          If ex.LoaderExceptions IsNot Nothing Then
            If ex.LoaderExceptions.Length > 0 Then
              Dim errors As New System.Text.StringBuilder("Loader Exceptions:")
              errors.AppendLine()
              For Each LoaderException In ex.LoaderExceptions
                If Not errors.ToString().Contains(LoaderException.Message) Then errors.AppendLine(LoaderException.Message)
              Next
              Throw New Exception(errors.ToString(), ex)
            End If
          End If
          ' With no loader messages, the original exception is rethrown.
          Throw ex
        End Try
      End Function
      Private Function LoadRunMethod(ByVal RunType As Type) As MethodInfo
        Dim Metodos As List(Of MethodInfo) = RunType.GetMethods.ToList()
        ' GetMethods without flags returns only public methods, and "Run" is matched without
        ' regard to case.
        Metodos = Metodos.FindAll(Function(m) m.Name.Equals("Run", StringComparison.OrdinalIgnoreCase))
        If Metodos Is Nothing OrElse Metodos.Count <= 0 Then Throw New Exception(String.Format("No se pudo encontrar el método 'Run' en la clase [{0}] del assembly [{1}].", RunType.Name, mAssembly.Location))
        'Encuentra el método indicado
        Dim RunMethod As MethodInfo = Nothing
        ' The first overload with exactly three String parameters wins. Its return type and
        ' whether it is static are not checked.
        For Each Metodo In Metodos
          Dim Parametros = Metodo.GetParameters()
          If Parametros.Length = 3 Then
            If (Parametros(0).ParameterType Is GetType(String) AndAlso Parametros(1).ParameterType Is GetType(String) AndAlso Parametros(2).ParameterType Is GetType(String)) Then
              RunMethod = Metodo
              Exit For
            End If
          End If
        Next
        If RunMethod Is Nothing Then Throw New Exception(String.Format("No se pudo encontrar el método 'Run' en el assembly [{0}] con los parámetros requeridos(string Key, string Params, string RunPath).", mAssembly.Location))
        Return RunMethod
      End Function
#End Region
#End Region
    End Class
#End Region

  End Class
End Namespace
