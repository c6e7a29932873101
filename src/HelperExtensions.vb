Imports System.Xml.Linq
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Globalization

Public Module HelperExtensions
    Public Const g_patternIP As String = "\b(25[0-5]|2[0-4][0-9]|[01]?[0-9][0-9]?)\.(25[0-5]|2[0-4][0-9]|[01]?[0-9][0-9]?)\.(25[0-5]|2[0-4][0-9]|[01]?[0-9][0-9]?)\.(25[0-5]|2[0-4][0-9]|[01]?[0-9][0-9]?)\b"
    Public g_style As Globalization.NumberStyles = NumberStyles.Number
    ''' <summary>
    ''' With the invariant culture, "." is always the decimal point and "," a group separator,
    ''' whatever the Windows locale. So "1,234.5" gives 1234.5 and a German-style "1,5" gives 15.
    ''' </summary>
    Public g_culture As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>
    ''' Erstellt eine Kopie des XML-root Elements komplett ohne Namespaces 
    ''' (inkl. Namespace Attributes)
    ''' </summary>
    ''' <param name="root">XML-Root des Moduls/ der Box</param>
    ''' <returns>Kopie des Roots ohne Namespaces</returns>
    ''' <remarks></remarks>
    <Extension()>
    Public Function CopyWithoutNamespaces(root As XElement) As XElement
        If root Is Nothing Then Return Nothing

        ' Works on the element passed in and returns that same instance, so the caller's tree
        ' loses its namespaces too. Renaming does not change the tree shape, so it is allowed
        ' during this loop.
        For Each el As XElement In root.DescendantsAndSelf
            el.Name = el.Name.LocalName
            ' Every namespace declaration is removed, wherever it stands among the attributes.
            el.Attributes.Where(Function(a) a.IsNamespaceDeclaration).Remove()
        Next
        Return root
    End Function


    ''' <summary>
    ''' Entfernt alle Namespaces in den root-XML Elementen in der angegebenen *.xml Datei.
    ''' </summary>
    ''' <param name="root">root aus der zu bearbeitende *.xml Datei</param>
    ''' <remarks></remarks>
    <Extension()>
    Public Sub RemoveAllNamespaces(ByRef root As XElement)
        '<Extension()> sub um die Verwendung mit Namespace root einfacher zu machen und Namespace root wird an dieser Stelle der Sub root zugewiesen
        If Not root Is Nothing Then

            For Each el As XElement In root.DescendantsAndSelf
                el.Name = el.Name.LocalName
                el.Attributes.Where(Function(a) a.IsNamespaceDeclaration).Remove()
            Next
        End If
    End Sub


    ''' <summary>
    ''' Wandelt den Inhalt des XML-Wert des Parameters in einen Integer
    ''' </summary>
    ''' <param name="xel">Xml-Element, dessen Value anhand mehrerer Merkmale in einen Integer umgewandelt werden soll.</param>
    ''' <returns></returns>
    ''' <remarks>Return = 0 bei Nothing</remarks>
    <Extension()>
    Public Function ToInteger(xel As XElement) As Integer
        ' The function's own return variable is passed ByRef to the Sub overload, so a failed
        ' parse returns 0. With the shared style, "1,000" gives 1000, "12.0" gives 12 and "12.5"
        ' gives 0.
        ToInteger(xel, ToInteger)
    End Function


    ''' <summary>
    ''' Wandelt den Inhalt des XML-Wert des Übergabeparameters in einen Integer
    ''' </summary>
    ''' <param name="xel">Xml-Element, dessen Value anhand mehrerer Merkmale in einen Integer umgewandelt werden soll.</param>
    ''' <param name="target">Rückgabevariable</param>    
    ''' <remarks>Return = 0 bei Nothing</remarks>
    <Extension()>
    Public Sub ToInteger(xel As XElement, ByRef target As Integer)
        ' TryParse sets target to 0 on failure, so any earlier value in the caller's variable is
        ' overwritten. Input of Nothing also yields 0.
        Int32.TryParse(xel?.Value, g_style, g_culture, target)


    End Sub

    ''' <summary>
    ''' Wandelt den Inhalt des WertParsers einer IEnumerable-Collection-für XML-Elemente in einen Integer
    ''' </summary>
    ''' <param name="xels">Xml-Element, dessen Value anhand mehrerer Merkmale in einen Integer umgewandelt werden soll.</param>
    ''' <param name="target">Rückgabevariable</param>    
    ''' <remarks>Return = 0 bei Nothing</remarks>
    <Extension()>
    Public Sub ToInteger(xels As IEnumerable(Of XElement), ByRef target As Integer)
        ' Value on a sequence is the value of its first element, or Nothing when the sequence is
        ' empty, and that parses to 0.
        Int32.TryParse(xels?.Value, g_style, g_culture, target)


    End Sub


    ''' <summary>
    ''' Wandelt den Inhalt des WertParsers einer IEnumerable-Collection-für XML-Elemente in einen Integer
    ''' </summary>
    ''' <param name="xels">Xml-Element, dessen Value anhand mehrerer Merkmale in einen Integer umgewandelt werden soll.</param>
    ''' <returns></returns>
    ''' <remarks>Return = 0 bei Nothing</remarks>
    ''' 
    <Extension()>
    Public Function ToInteger(xels As IEnumerable(Of XElement)) As Integer
        Int32.TryParse(xels?.Value, g_style, g_culture, ToInteger)

    End Function

    ''' <summary>
    ''' Wandelt den Inhalt des XML-Wert des Übergabeparameters in einen Double mit Dezimalpunkt 
    ''' </summary>
    ''' <param name="xel">Xml-Element, dessen Value anhand Dezimal-Punkt oder Tausender-Komma in einen double umgewandelt werden soll.</param>
    ''' <returns></returns>
    ''' <remarks>Return = 0 bei Nothing</remarks>
    <Extension()>
    Public Function ToDouble(xel As XElement) As Double
        Double.TryParse(xel?.Value, g_style, g_culture, ToDouble)


    End Function


    ''' <summary>
    ''' Wandelt den Inhalt des XML-Wert des Übergabeparameters in einen Double mit Dezimalpunkt 
    ''' </summary>
    ''' <param name="xel">Xml-Element, dessen Value anhand Dezimal-Punkt oder Tausender-Komma in einen double umgewandelt werden soll.</param>
    ''' <param name="target">Rückgabevariable</param>
    ''' <remarks>Return = 0 bei Nothing</remarks>
    <Extension()>
    Public Sub ToDouble(xel As XElement, ByRef target As Double)
        Double.TryParse(xel?.Value, g_style, g_culture, target)


    End Sub


    ''' <summary>
    ''' Wandelt den Inhalt des WertParsers einer IEnumerable-Collection-für XML-Elemente in einen Double mit Dezimalpunkt 
    ''' </summary>
    ''' <param name="xels">Xml-Element, dessen Value anhand Dezimal-Punkt oder Tausender-Komma in einen double umgewandelt werden soll.</param>
    ''' <param name="target">Rückgabevariable</param>
    ''' <remarks>Return = 0 bei Nothing</remarks>
    <Extension()>
    Public Sub ToDouble(xels As IEnumerable(Of XElement), ByRef target As Double)
        Double.TryParse(xels?.Value, g_style, g_culture, target)

    End Sub


    ''' <summary>
    ''' Wandelt den Inhalt eines Strings in einen passenden Enum-Wert
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="stringToParse">String, der erkannt werden soll</param>
    ''' <param name="result">Rückgabewert als Enum</param>
    ''' <param name="parseNumeric">default = false: String wird mit TryParse in Zahl gewandelt und dann als Enum-Index verwendet. True: Index wird direkt uebergeben</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Extension()>
    Public Function ParseToEnum(Of T)(enumType As System.Enum, ByVal stringToParse As String, <Out()> ByRef result As T,
                             Optional parseNumeric As Boolean = False) As Boolean
        ' Null or empty input returns False before result is assigned, so the caller's variable
        ' keeps its value. The enum type comes from T; enumType is never read.
        If String.IsNullOrEmpty(stringToParse) Then Return False

        If parseNumeric Then
            ' Numerischer String und numerischen Wert gewünscht
            result = Nothing
            Dim myInteger As Integer
            If Int32.TryParse(stringToParse, myInteger) Then

                ' Only defined values pass, so an integer outside the enum returns False instead
                ' of being cast. T must be an enum type.
                If [Enum].IsDefined(GetType(T), myInteger) Then
                    result = DirectCast([Enum].ToObject(GetType(T), myInteger), T)

                    Return True

                Else
                    Return False
                End If
            Else
                Return False
            End If


        Else

            ' Nicht-numerischer String, aber verschiedene Schreibweise erwartet. ( ' ' = '_'

            Dim myString As String = stringToParse.Replace(" "c, "_"c)

            ' Spaces were turned into underscores above, so "a b" matches a member named a_b.
            ' IsDefined with a name is case-sensitive, and the loop below catches other casing. A
            ' digit string never matches a name, so "3" only succeeds with parseNumeric.
            If [Enum].IsDefined(GetType(T), myString) Then
                result = DirectCast([Enum].Parse(GetType(T), myString, True), T)

                Return True

            Else

                ' Parsen ignoriert Gross/Kleinschreibung
                For Each SingleString As String In [Enum].GetNames(GetType(T))

                    If SingleString.Equals(myString, StringComparison.OrdinalIgnoreCase) Then
                        result = DirectCast([Enum].Parse(GetType(T), SingleString), T)

                        Return True

                    End If
                Next

            End If
        End If

        result = Nothing
        Return False

    End Function


    ''' <summary>
    ''' Durchsucht die übergeordneten Elemente nach einem angegebenen Element
    ''' </summary>
    ''' <param name="xel">XElement dessen Parents durchsucht werden sollen</param>
    ''' <param name="name">Name des Parentelements, für das gesucht wird</param>
    ''' <param name="searchDepth">Wie viele Parents nach oben maximal gesucht werden soll(min=3, max=20 default=10)</param>
    ''' <returns>Gefundenes Parent-Element als XElement (Default Nothing falls das Element nicht gefunden wurde)</returns>
    <Extension()>
    Public Function GetSpecifiedParent(xel As XElement, name As String,
                                       Optional searchDepth As Integer = 10) As XElement

        ' Child of XElement beginnt mit -1, Parent mit 0 (und so weiter...)

        Dim parent As XElement

        If String.IsNullOrEmpty(name) Then Return Nothing

        ' An out-of-range depth is reset to 10, not clamped, so 25 and 2 both search 10 levels.
        If searchDepth < 3 Or searchDepth > 20 Then searchDepth = 10
        ' xel must not be Nothing. The search starts at the direct parent and compares local names
        ' only, so the nearest matching ancestor is returned.
        parent = xel.Parent

        For i = 1 To searchDepth

            If Not parent Is Nothing Then
                ' Name gefunden
                If parent.Name.LocalName = name Then
                    GetSpecifiedParent = parent
                    Exit Function

                Else
                    parent = parent.Parent

                End If

            Else
                ' Parent=Nothing
                Return Nothing

            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Gibt die Device-Category des übergebenen XML-Roots zurück
    ''' </summary>
    ''' <param name="root">XML-Root-Element</param>
    ''' <returns>String mit Devicecategory</returns>
    ''' <remarks>Wertet den root je nach Modul anders aus</remarks>
    <Extension()>
    Public Function GetDeviceName(root As XElement) As String
        If root Is Nothing Then Return Nothing

        ' These names carry no namespace, so the root must already have had its namespaces
        ' removed. Only for U100-C is the name read from general/name. A missing element yields
        ' Nothing.
        If root.Elements("general").Elements("name").Value = "U100-C" Then Return "U100-C"

        Return root.Elements("name").Value


    End Function

    ' Wandelt einen String in einen Double um. Formate mit Dezimalpoint werden automatisch erzeugt.
    ' More Info: https://www.devart.com/dotconnect/oracle/docs/DataTypeMapping.html (Figure 3. The floating-point numeric data types)
    <Extension()>
    Public Function GetDoubleFromXElement(elem As XElement) As Double
        ' Nothing converts to 0.0 for a Double, so a missing element and an empty one both give 0.
        If elem Is Nothing Then Return Nothing

        If String.IsNullOrEmpty(elem.Value) Then Return 0

        Double.TryParse(elem.Value, g_style, g_culture, GetDoubleFromXElement)


    End Function


    <Extension()>
    Public Function ExtractIP4(ByVal strIP As String) As String
        If String.IsNullOrEmpty(strIP) Then Return Nothing
        ' Spaces are removed first, so "192.168. 1.10" still matches. Only the first address found
        ' is returned, and each octet is limited to 0-255.
        Dim mtch As Match = Regex.Match(strIP.Replace(" ", ""), g_patternIP)
        If mtch.Success Then
            Return mtch.Value
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' TreeView mit Childs in String wandeln 
    ''' </summary>
    ''' <param name="tview">Treeview</param>
    ''' <returns>String als CopyBook lesbares Format</returns>
    <Extension()>
    Public Function ToStringAll(tview As TreeView) As String
        ' tview must not be Nothing. Root nodes get no indentation, and lines are joined with CRLF
        ' with no trailing line break.
        If tview.Nodes.Count = 0 Then Return ""

        Dim l As New List(Of String)
        For Each n As TreeNode In tview.Nodes
            l.Add(n.Text)
            CopyRecursive(n, l)
        Next
        Return String.Join(vbCrLf, l)
    End Function

    ''' <summary>
    ''' Under Mono the auto row height leaves out the cells' padding, and no cell text is drawn when
    ''' the padded area is lower than one line, so the padding is added to each row there. Rows that
    ''' a filter brings back are made anew, with no binding event, at the template's height, which
    ''' therefore takes that of the lowest padded row. On Windows the auto height holds the padding.
    ''' </summary>
    <Extension()>
    Public Sub FitRowsToPadding(dgv As DataGridView)
        If Type.GetType("Mono.Runtime") Is Nothing OrElse dgv.Rows.Count = 0 Then Return
        For Each row As DataGridViewRow In dgv.Rows
            row.Height += dgv.DefaultCellStyle.Padding.Vertical
        Next
        dgv.RowTemplate.Height = dgv.Rows.Cast(Of DataGridViewRow).Min(Function(row) row.Height)
    End Sub


    Private Function CopyRecursive(n As TreeNode, ByRef lst As List(Of String)) As List(Of String)

        For Each subnode As TreeNode In n.Nodes
            ' Level is 1 for a child of a root node, so each nesting step adds one tab. Parents
            ' are written before their children.
            lst.Add(StrDup(subnode.Level, vbTab) + subnode.Text)
            CopyRecursive(subnode, lst)

        Next
        Return lst

    End Function

End Module
