' Loads, saves and publishes the client configuration, mostly the background image and logo it
' stores as bytes and file names. The image methods fetch the configuration with an empty user
' name, change its image fields, and write it back through Update or Save. The publishing methods
' turn the stored name into a file that exists on disk, writing the stored bytes out when the file
' is missing, and otherwise fall back to "logo.jpg". The install methods first call the matching
' publishing method and only replace an image while its published name still contains "logo.jpg".
Imports System.Drawing
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace Welravia.BusinessLayer
Public Class CLS_ClientConfiguration

    Public Property ConnectionString As String
        Get
            Return ConfigData.ConnectionString
        End Get
        Set(value As String)
            ConfigData.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' The global LoadFromDbMinetra flag picks which data-layer read supplies the configuration.
    ''' </summary>
    Public Function GetConfig() As CLS_WelraviaConfigurationInfo
        If [GLOBAL].LoadFromDbMinetra Then
            Return ConfigData.GetConfigDbMinetra()
        Else
            Return ConfigData.GetConfig()
        End If
    End Function

    Public Function GetConfig(UserName As String) As CLS_WelraviaConfigurationInfo
        Return ConfigData.GetConfig(UserName)
    End Function

    ''' <summary>
    ''' Id 0 marks a configuration that has never been stored, so it is inserted; any other Id
    ''' updates the existing row. The data layer's return value is passed through.
    ''' </summary>
    Public Function Save(ConfigInfo As CLS_WelraviaConfigurationInfo) As Integer
        If ConfigInfo.Id = 0 Then
            Return ConfigData.Insert(ConfigInfo)
        Else
            Return ConfigData.Update(ConfigInfo)
        End If
    End Function

    ''' <summary>
    ''' When no configuration is found or its Id is not positive, no branch returns and the function
    ''' yields Integer's default 0.
    ''' </summary>
    Public Function ClearImage() As Integer
        Try
            Dim ConfigInfo = ConfigData.GetConfig(String.Empty)
            If Not ConfigInfo Is Nothing Then
                If ConfigInfo.Id > 0 Then
                    ' A zero-length array, so the stored image becomes empty rather than Nothing,
                    ' and the name resets to the default "logo.jpg".
                    Dim IMGDATA(-1) As Byte
                    ConfigInfo.Image = IMGDATA
                    ConfigInfo.ImageName = "logo.jpg"
                    Return ConfigData.Update(ConfigInfo)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("CLS_ClientConfiguration.ClearImage: {0}", ex.Message))
            Throw ex
        End Try
    End Function

    Public Function GetPublishedImageName(ConfigInfo As CLS_WelraviaConfigurationInfo) As String
        Dim ImageName As String = "logo.jpg"
        Try
            If ConfigInfo Is Nothing Then
                Throw New Exception("No se ha establecido una configuración válida")
            Else
                ' The comparison is case-insensitive. A stored name other than the default
                ' "logo.jpg" means a custom image should be found or rebuilt.
                If String.Compare(ConfigInfo.ImageName, "logo.jpg", True) <> 0 Then
                    Dim TmpImageName As String = ConfigInfo.ImageName
                    If File.Exists(TmpImageName) Then
                        ImageName = ConfigInfo.ImageName
                    Else
                        ' Keeps only the text after the last backslash and looks for it in the
                        ' working directory, so "C:\imgs\fondo.png" becomes
                        ' CurrentDirectory\fondo.png. When there is no backslash, LastIndexOf
                        ' gives -1 and Substring(0) keeps the whole name.
                        Dim ConfigPath As String = Path.Combine(Environment.CurrentDirectory, TmpImageName.Substring(TmpImageName.LastIndexOf("\") + 1))
                        If File.Exists(ConfigPath) Then
                            ImageName = ConfigPath
                        Else
                            ' The file is missing in both places, so the bytes stored in the
                            ' database are written to that working-directory path. If there are no
                            ' bytes, the default name is returned.
                            Dim ImageData = ConfigData.GetImageData()
                            If Not ImageData Is Nothing AndAlso ImageData.Length > 0 Then
                                CLS_FileAccess.WriteFile(ConfigPath, ImageData)
                                ImageName = ConfigPath
                            End If
                        End If
                    End If
                Else
                    ' With the default name and no logo.jpg in the working directory, the embedded
                    ' Logo resource is saved there as JPEG, so the returned path points at a real
                    ' file.
                    If Not File.Exists("logo.jpg") Then
                        Dim TmpImageName As String = Path.Combine(Environment.CurrentDirectory, "logo.jpg")
                        Dim ImageBytes = CLS_Image.ConvertImageToByteArray(My.Resources.Logo, Imaging.ImageFormat.Jpeg)
                        CLS_FileAccess.WriteFile(TmpImageName, ImageBytes)
                        ImageName = TmpImageName
                    End If
                End If
            End If

        Catch ex As Exception
            Console.WriteLine(String.Format("CLS_ClientConfiguration.PublishImage: {0}", ex.Message))
            Throw ex
        End Try
        Return ImageName
    End Function

    ''' <summary>
    ''' Returns True only after saving the new image. A missing file or a custom image already
    ''' published gives False, and every failure is rethrown as a new Exception whose message starts
    ''' with the method name.
    ''' </summary>
    Public Function InstallBackgroundImage(ImageFullPath As String) As Boolean
        Try
            If File.Exists(ImageFullPath) Then
                Dim ConfigInfo = ConfigData.GetConfig(String.Empty)
                If Not ConfigInfo Is Nothing AndAlso ConfigInfo.Id > 0 Then
                    ' Publishing runs first, and InStr finds "logo.jpg" anywhere in the returned
                    ' name, so only a configuration still showing the default image gets replaced.
                    If InStr(GetPublishedImageName(ConfigInfo), "logo.jpg") > 0 Then
                        ConfigInfo.Image = CLS_FileAccess.GetFileAsByteArray(ImageFullPath)
                        ConfigInfo.ImageName = ImageFullPath
                        Save(ConfigInfo)
                        Return True
                    End If
                Else
                    Throw New Exception("No se ha establecido una configuración válida")
                End If
            End If
        Catch ex As Exception
            Dim Msg = String.Format("CLS_ClientConfiguration.InstallBackgroundImage: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try
    End Function

    ''' <summary>
    ''' Works like the file overload but takes the bytes and name directly, so no file-existence
    ''' check is made on ImagePath.
    ''' </summary>
    Public Function InstallBackgroundImage(ImageBytes As Byte(), ImagePath As String) As Boolean
        Try
            Dim ConfigInfo = ConfigData.GetConfig(String.Empty)
            If Not ConfigInfo Is Nothing AndAlso ConfigInfo.Id > 0 Then
                If InStr(GetPublishedImageName(ConfigInfo), "logo.jpg") > 0 Then
                    ConfigInfo.Image = ImageBytes
                    ConfigInfo.ImageName = ImagePath
                    Save(ConfigInfo)
                    Return True
                End If
            Else
                Throw New Exception("No se ha establecido una configuración válida")
            End If
        Catch ex As Exception
            Dim Msg = String.Format("CLS_ClientConfiguration.InstallBackgroundImage: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try
    End Function

    Public Function ClearLogoImage() As Integer
        Try
            Dim ConfigInfo = ConfigData.GetConfig(String.Empty)
            If Not ConfigInfo Is Nothing Then
                If ConfigInfo.Id > 0 Then
                    Dim IMGDATA(-1) As Byte
                    ConfigInfo.LogoFileData = IMGDATA
                    ConfigInfo.LogoFileName = "logo.jpg"
                    Return ConfigData.Update(ConfigInfo)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("CLS_ClientConfiguration.ClearLogoImage: {0}", ex.Message))
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike the background image, there is no working-directory fallback. A missing file is
    ''' recreated at the stored LogoFileName itself from the database bytes, and the method returns
    ''' that name.
    ''' </summary>
    Public Function GetPublishedLogoImageName(ConfigInfo As CLS_WelraviaConfigurationInfo) As String
        Dim ImageName As String = "logo.jpg"
        Try
            If ConfigInfo Is Nothing Then
                Throw New Exception("No se ha establecido una configuración válida")
            Else
                If String.Compare(ConfigInfo.LogoFileName, "logo.jpg", True) <> 0 Then
                    Dim TmpImageName As String = ConfigInfo.LogoFileName
                    If File.Exists(TmpImageName) Then
                        ImageName = ConfigInfo.LogoFileName
                    Else
                        Dim ImageData = ConfigData.GetLogoFileData()
                        If Not ImageData Is Nothing AndAlso ImageData.Length > 0 Then
                            CLS_FileAccess.WriteFile(TmpImageName, ImageData)
                            ImageName = ConfigInfo.LogoFileName
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("CLS_ClientConfiguration.GetPublishedLogoImageName: {0}", ex.Message))
            Throw ex
        End Try
        Return ImageName
    End Function

    Public Function GetLogoFileData() As Byte()
        Return ConfigData.GetLogoFileData()
    End Function

    ''' <summary>
    ''' Follows the same flow as InstallBackgroundImage, applied to the logo fields and gated by
    ''' GetPublishedLogoImageName.
    ''' </summary>
    Public Function InstallLogoImage(LogoFullPath As String) As Boolean
        Try
            If File.Exists(LogoFullPath) Then
                Dim ConfigInfo = ConfigData.GetConfig(String.Empty)
                If Not ConfigInfo Is Nothing AndAlso ConfigInfo.Id > 0 Then
                    If InStr(GetPublishedLogoImageName(ConfigInfo), "logo.jpg") > 0 Then
                        ConfigInfo.LogoFileData = CLS_FileAccess.GetFileAsByteArray(LogoFullPath)
                        ConfigInfo.LogoFileName = LogoFullPath
                        Save(ConfigInfo)
                        Return True
                    End If
                Else
                    Throw New Exception("No se ha establecido una configuración válida")
                End If
            End If
        Catch ex As Exception
            Dim Msg = String.Format("CLS_ClientConfiguration.InstallLogoImage: {0}", ex.Message)
            Console.WriteLine(Msg)
            Throw New Exception(Msg)
        End Try
    End Function

    Public Function UpdateTrainingProject(LastProductionProjectId As Integer) As Boolean
        Return ConfigData.UpdateTrainingProject(LastProductionProjectId)
    End Function

    Public Function GetOptionType() As Integer
        Return ConfigData.GetOptionType
    End Function

    Public Function UpdateOptionTypeId() As Integer
        Return ConfigData.UpdateOptionTypeId
    End Function

    ''' <summary>
    ''' Each instance owns its own data-layer object, and ConnectionString forwards to it, so a
    ''' connection string set here applies only to this instance's calls.
    ''' </summary>
    Private ConfigData As New DataLayer.CLS_CONFIG99

End Class
End Namespace
