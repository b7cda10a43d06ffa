Imports System.Management
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Public Class cResources
    ''' <summary>
    ''' Resource set named after the executing assembly plus ".Resources", looked up in that same
    ''' assembly.
    ''' </summary>
    Private m_images As System.Resources.ResourceManager
    Public Sub New()
        m_images = New System.Resources.ResourceManager(System.Reflection.Assembly.GetExecutingAssembly().GetName().Name() & ".Resources", System.Reflection.Assembly.GetExecutingAssembly())
    End Sub

    ReadOnly Property Images() As System.Resources.ResourceManager
        Get
            Return m_images
        End Get
    End Property

    ''' <summary>
    ''' Integer IDs become names using the invariant culture, so 12 always looks up "12". The object
    ''' found is returned as an Image.
    ''' </summary>
    Public Function GetImage(ByVal imageId As Integer) As Drawing.Image
        Return m_images.GetObject(imageId.ToString(System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function GetImage(ByVal imageId As String) As Drawing.Image
        Return m_images.GetObject(imageId, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function GetIcon(ByVal imageId As Integer) As Drawing.Icon
        Return m_images.GetObject(imageId.ToString(System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Function GetIcon(ByVal imageId As String) As Drawing.Icon
        Return m_images.GetObject(imageId, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The stored text is used as a format string with the product name as {0}. For example,
    ''' "Welcome to {0}" gets the application's name.
    ''' </summary>
    Public Function GetString(ByVal stringID As String) As String
        Return String.Format(m_images.GetObject(stringID, System.Globalization.CultureInfo.InvariantCulture), Application.ProductName)
    End Function
End Class
