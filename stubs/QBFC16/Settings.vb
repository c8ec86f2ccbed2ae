' Stand-in for the accounting package (the host program behind the SDK): its settings. Each is an
' environment variable; unset ones take the default shown.
'   QBFC16_COMPANY_FILE  company file opened when the program names none
'                        (default: QBFC16StandIn/Company.xml under the local application data folder)
'   QBFC16_PRODUCT_NAME  product name the host query reports (default "Accounting Desktop Pro";
'                        the program reads the edition from its third word)
'   QBFC16_PACKAGE_NAME  name the package gives itself in status messages such as
'                        'There is an invalid reference to <name> Customer "X"'; when unset the
'                        messages read 'invalid reference to NameList: Customer "X"'
'   QBFC16_VERSION       package version, major.minor (default 16.0)
'   QBFC16_XML_VERSIONS  SDK versions the package supports, separated by ; (default 13.0;14.0;15.0;16.0)
Namespace Interop.QBFC16

    Friend Module Settings

        Private Function Setting(ByVal pName As String, ByVal pDefault As String) As String
            Dim v As String = Environment.GetEnvironmentVariable(pName)
            Return If(String.IsNullOrEmpty(v), pDefault, v)
        End Function

        Friend ReadOnly Property CompanyFile As String
            Get
                Return Setting("QBFC16_COMPANY_FILE", IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "QBFC16StandIn", "Company.xml"))
            End Get
        End Property

        Friend ReadOnly Property ProductName As String
            Get
                Return Setting("QBFC16_PRODUCT_NAME", "Accounting Desktop Pro")
            End Get
        End Property

        ''' <summary>How status messages name the package's lists: "&lt;name&gt; " or "NameList: ".</summary>
        Friend ReadOnly Property ListPrefix As String
            Get
                Dim n As String = Setting("QBFC16_PACKAGE_NAME", "")
                Return If(n = "", "NameList: ", n & " ")
            End Get
        End Property

        Friend ReadOnly Property Version As String
            Get
                Return Setting("QBFC16_VERSION", "16.0")
            End Get
        End Property

        Friend ReadOnly Property XmlVersions As String()
            Get
                Return Setting("QBFC16_XML_VERSIONS", "13.0;14.0;15.0;16.0").Split(";"c)
            End Get
        End Property

    End Module

End Namespace
