' Stand-in for Windows Management Instrumentation (WMI), which this machine lacks. It answers the
' queries that the program makes from an inventory: the XML file that the environment variable
' WMI_DATA names, read at each query. Each element is one WMI object, its name the class and its
' attributes the properties; an object's associators are the elements nested directly in it.

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly query As String

        Public Sub New(query As String)
            Me.query = query
        End Sub

        ''' <summary>
        ''' Answers "SELECT … FROM Class" with every object of that class, and "ASSOCIATORS OF
        ''' {Class.Key='value'} …" with the objects nested in the one that has that key.
        ''' </summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim path As String = Environment.GetEnvironmentVariable("WMI_DATA")
            If String.IsNullOrEmpty(path) Then Throw New InvalidOperationException("WMI is not reachable: WMI_DATA names no inventory")
            Dim objects As IEnumerable(Of XElement) = XDocument.Load(path).Descendants()
            Dim selectQuery As Match = Regex.Match(query, "^\s*SELECT\s.*\sFROM\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            Dim associatorsQuery As Match = Regex.Match(query, "^\s*ASSOCIATORS\s+OF\s+\{(\w+)\.(\w+)='([^']*)'\}", RegexOptions.IgnoreCase)
            If selectQuery.Success Then
                objects = objects.Where(Function(o) IsClass(o, selectQuery.Groups(1).Value))
            ElseIf associatorsQuery.Success Then
                objects = objects.Where(Function(o) IsClass(o, associatorsQuery.Groups(1).Value) AndAlso
                                            New ManagementObject(o).Item(associatorsQuery.Groups(2).Value) = associatorsQuery.Groups(3).Value).
                                  SelectMany(Function(o) o.Elements())
            Else
                Throw New ArgumentException("Invalid query: " & query)
            End If
            Return objects.Select(Function(o) New ManagementObject(o)).ToList()
        End Function

        Private Shared Function IsClass(o As XElement, className As String) As Boolean
            Return String.Equals(o.Name.LocalName, className, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly element As XElement

        Friend Sub New(element As XElement)
            Me.element = element
        End Sub

        ''' <summary>The property's value as text, Nothing when the object lacks it.</summary>
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return element.Attributes().Where(Function(a) String.Equals(a.Name.LocalName, name, StringComparison.OrdinalIgnoreCase)).
                               Select(Function(a) a.Value).FirstOrDefault()
            End Get
        End Property

        ' The program reads these late-bound, and the late binder finds only real properties.
        Public ReadOnly Property DeviceID As Object
            Get
                Return Item("DeviceID")
            End Get
        End Property

        Public ReadOnly Property PNPDeviceID As Object
            Get
                Return Item("PNPDeviceID")
            End Get
        End Property

        Public ReadOnly Property DriveType As Integer
            Get
                Return CInt(Item("DriveType"))
            End Get
        End Property
    End Class

End Namespace

''' <summary>The scripting side of WMI: GetObject("winmgmts:…") gives the service.</summary>
Public Module WmiScripting

    Public Function GetObject(PathName As String) As Object
        If Not PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return Interaction.GetObject(PathName)
        Return New SWbemServices()
    End Function

End Module

Public Class SWbemServices

    Public Function ExecQuery(query As String) As List(Of System.Management.ManagementObject)
        Return New System.Management.ManagementObjectSearcher(query).Get()
    End Function

End Class
