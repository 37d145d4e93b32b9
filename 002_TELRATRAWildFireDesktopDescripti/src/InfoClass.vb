Imports System
Imports System.Collections.Generic
Imports System.Management
Imports System.Net.NetworkInformation

Imports System.Text
Imports System.Xml
Imports System.Security.Cryptography

''' <summary>
''' Класс хранения или регистрации информации
''' </summary>
Public Class InfoClass

    'Переменные сбора информации о системе
#Region "Переменные сбора информации о системе"
    ''' <summary>
    ''' These query strings are set by DefineQuery and each is set to Nothing by the estimate method
    ''' that uses it, so they are read only once, during construction.
    ''' </summary>
    Dim qCIMV As String
    Dim qProcessor As String
    Dim qBaseBoard As String
    Dim pProcessor As String

#End Region

    'Данные регистрации
#Region "Статические переменные"
    ''' <summary>
    ''' SaveX writes these values as encrypted XML elements, and LoadX reads them back by element
    ''' position, not by element name.
    ''' </summary>
    Public dataUser As String
    Public dataDate As String
    Public dataStart As String
    Public dataProc As String
    Public dataBoard As String
    Public dataNumber As String
    Public dataLimit As String

#End Region

    'Ключи для сохранения, эти переменные не сохраняются в файл
#Region "Ключи для сохранения"
    ''' <summary>
    ''' Both structures are filled just before encryption or decryption and overwritten right after
    ''' it, so between calls they hold only one-byte arrays.
    ''' </summary>
    Dim kSave As New RSAParameters()
    Dim kLoad As New RSAParameters()

#End Region

    'Модификации
#Region "Версии Программы"

    ''' <summary>
    ''' Only LoadX fills these fields; SaveX writes fixed words into the elements that LoadX later
    ''' reads into them.
    ''' </summary>
    Public sysMon As String
    Public sysFor As String
    Public modGALTAREX As String
    Public modSOLTENOR As String
    Public modCellul As String


#End Region

#Region "Конструкторы"

    ''' <summary>
    ''' DefineQuery must run first, because EstimateProc and EstimateBoard read the query strings it
    ''' sets and then clear them.
    ''' </summary>
    Public Sub New()
        DefineQuery()
        EstimateProc()
        EstimateBoard()
        EstimateDate()
    End Sub

#End Region

#Region "Подпрограммации получения информации"
    Private Sub DefineQuery()
        qCIMV = "winmgmts:{impersonationLevel=impersonate}!\\.\root\cimv2"
        qProcessor="SELECT * From Win32_Processor"
        qBaseBoard = "SELECT * FROM Win32_BaseBoard"
        pProcessor="ProcessorID"

        ' The two fields start as empty strings, so if a query returns no rows, the value is ""
        ' rather than Nothing.
        dataProc = "" : dataBoard = ""
    End Sub

    ''' <summary>
    ''' Собрать информацию с процессора
    ''' </summary>
    Public Sub EstimateProc()
        Dim searcher As New ManagementObjectSearcher(qProcessor)
        qProcessor = Nothing
        Dim collection As ManagementObjectCollection = searcher.Get()

        For Each ItemObject As ManagementObject In collection
            ' When more than one processor is returned, each pass overwrites dataProc, so the last
            ' processor's ID is kept.
            dataProc = CStr(ItemObject.Item(pProcessor))
        Next
        pProcessor = Nothing
    End Sub

    ''' <summary>
    ''' Собираем информацию с материнской платы
    ''' </summary>
    Private Sub EstimateBoard()
        ' The untyped variables make these calls late-bound COM calls through the WMI moniker in
        ' qCIMV.
        Dim objWMI, objItems, objItem
        objWMI = GetObject(qCIMV)
        qCIMV = Nothing
        objItems = objWMI.ExecQuery(qBaseBoard)
        qBaseBoard = Nothing
        For Each objItem In objItems
            ' As with the processor, the serial number of the last board returned wins.
            dataBoard = objItem.SerialNumber
        Next

        ' Nothing and whitespace-only serials both become "Unknown"; for example, "   " trims to
        ' "" and is replaced.
        If dataBoard Is Nothing Then dataBoard = "Unknown"
        If Trim(dataBoard) = "" Then dataBoard = "Unknown"
    End Sub

    ''' <summary>
    ''' Поставить текущую дату
    ''' </summary>
    Private Sub EstimateDate()
        ' Now() is converted implicitly to a string in the current culture's date format.
        dataDate = Now()
    End Sub


#End Region

#Region "Создать ключи"
    Private Sub BeforeSave()
        ' A public-only parameter set with a 128-byte modulus: it allows Encrypt but not Decrypt,
        ' and every ciphertext block is 128 bytes long.
        kSave.Modulus = New Byte(127) {}

        kSave.Exponent = New Byte(2) {1, 0, 1}

    End Sub

    Private Sub AfterSave()
        ' The key arrays are overwritten with single bytes so that the fields no longer hold the
        ' key once saving is done.
        kSave.Modulus = New Byte(0) {13}
        kSave.Exponent = New Byte(0) {13}
    End Sub

#End Region

#Region "Сохранить файл"
    ''' <summary>
    ''' Сохранять информацию
    ''' </summary>
    ''' <param name="fX">Файл сохранения</param>
    Public Sub SaveX(ByVal fX As String)

        'Создаем документ
        Dim xDoc As XmlDocument = New XmlDocument()
        'Создаем xml-описание элемента
        Dim xNode As XmlProcessingInstruction = xDoc.CreateProcessingInstruction("xml", "version='1.0'")
        'Вставляем xml-описание в начало документа
        xDoc.AppendChild(xNode)

        'Создаем Главный элемент
        Dim xElmnt As XmlElement = xDoc.CreateElement("query")
        ' The root element is the second child, after the declaration, and LoadX finds it by that
        ' position.
        xDoc.AppendChild(xElmnt)

        'Создаем ключи 
        BeforeSave()

        'Шифровальщик 
        Dim RSA As RSACryptoServiceProvider
        RSA = New RSACryptoServiceProvider()
        RSA.ImportParameters(kSave)

        'Сохраняем информацию
        Try
            ' Each field has its own Try. AddStringNode encrypts before it creates the element, so
            ' a failure leaves that element out and shifts every later position that LoadX reads.
            AddStringNode(xDoc, xElmnt, dataUser, "cl", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, dataDate, "pe", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, dataStart, "st", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, dataProc, "pr", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, dataBoard, "bo", RSA)
        Catch ex As Exception
            ' The retry runs outside any Try, so if it fails again the exception leaves SaveX.
            dataBoard = "Uknown"
            AddStringNode(xDoc, xElmnt, dataBoard, "bo", RSA)
        End Try
        Try
            ' Processor ID and board serial are joined, for example "ABC" & "XYZ" gives "ABCXYZ".
            ' This element is the sixth one, which LoadX reads into dataLimit.
            AddStringNode(xDoc, xElmnt, dataProc & dataBoard, "li", RSA)
        Catch ex As Exception

        End Try
        Try
            ' The ordinal words "first" to "sixth" fill the slots that LoadX reads into dataNumber
            ' and the five version fields.
            AddStringNode(xDoc, xElmnt, "первый", "nu", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, "второй", "sM", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, "третий", "sF", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, "четвертый", "mGO", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, "пятый", "mPB", RSA)
        Catch ex As Exception

        End Try
        Try
            AddStringNode(xDoc, xElmnt, "шестой", "mCA", RSA)
        Catch ex As Exception

        End Try

        'Очищаем ключи
        RSA = Nothing

        ' The keys are cleared before Save because the document is already fully built.
        AfterSave()

        xDoc.Save(fX)

    End Sub
#End Region

#Region "Зашружаем"
    ''' <summary>
    ''' Загрузить информацию 
    ''' </summary>
    Public Sub LoadX(ByVal filename As String)
        'Создаем Документ
        Dim xDoc As New XmlDocument()
        ' With no resolver, Load does not fetch external resources such as DTDs.
        xDoc.XmlResolver = Nothing
        xDoc.Load(filename)

        Dim xElem As XmlNode
        ' The first child is the declaration, its sibling is the query element, and that element's
        ' first child is the first field. This relies on the layout that SaveX writes.
        xElem = xDoc.FirstChild()
        xElem = xElem.NextSibling
        xElem = xElem.FirstChild()

        'Загрузка Ключей
        Call BeforeLoad()

        'Шифровальщик 
        Dim RSA As RSACryptoServiceProvider
        RSA = New RSACryptoServiceProvider()
        RSA.ImportParameters(kLoad)

        'Загружаем
        Try
            ' ReadStringNode advances xElem ByRef, so these calls take the elements strictly in
            ' order. The first exception skips all remaining reads and leaves those fields with
            ' their earlier values.
            dataUser = ReadStringNode(xElem, "", RSA)
            dataDate = ReadStringNode(xElem, "", RSA)
            dataStart = ReadStringNode(xElem, "", RSA)
            dataProc = ReadStringNode(xElem, "", RSA)
            dataBoard = ReadStringNode(xElem, "", RSA)
            dataLimit = ReadStringNode(xElem, "", RSA)
            dataNumber = ReadStringNode(xElem, "", RSA)

            'Модификации
            sysMon = ReadStringNode(xElem, "", RSA)
            sysFor = ReadStringNode(xElem, "", RSA)
            modGALTAREX = ReadStringNode(xElem, "", RSA)
            modSOLTENOR = ReadStringNode(xElem, "", RSA)
            modCellul = ReadStringNode(xElem, "", RSA)


        Catch ex As Exception

        End Try

        'Очистка ключей
        RSA = Nothing

        AfterLoad()

        xDoc = Nothing
    End Sub


#End Region

#Region "Ключи для загрузки"

    Private Sub BeforeLoad()
        ' The private key parts are sized to the 128-byte modulus: P, Q, DP, DQ and InverseQ take
        ' half its length, and D takes its full length.
        kLoad.Modulus = New Byte(127) {}

        kLoad.Exponent = New Byte(2) {1, 0, 1}

        kLoad.P = New Byte(63) {}

        kLoad.Q = New Byte(63) {}

        kLoad.DP = New Byte(63) {}

        kLoad.DQ = New Byte(63) {}

        kLoad.InverseQ = New Byte(63) {}

        kLoad.D = New Byte(127) {}

    End Sub

    Private Sub AfterLoad()
        kLoad.Modulus = New Byte(0) {13}
        kLoad.Exponent = New Byte(0) {13}
        kLoad.P = New Byte(0) {13}
        kLoad.Q = New Byte(0) {13}
        kLoad.DP = New Byte(0) {13}
        kLoad.DQ = New Byte(0) {13}
        kLoad.InverseQ = New Byte(0) {13}
        kLoad.D = New Byte(0) {13}
    End Sub

#End Region

#Region "Функции добавления понятных Xml-Элементов"

    ''' <summary>
    ''' Добавляем строковое значение
    ''' </summary>
    Private Sub AddStringNode(ByVal xDoc As XmlDocument, _
                              ByVal xElmntIngred As XmlElement, _
                              ByVal value As String, _
                              ByVal nameNode As String, ByVal cr As RSACryptoServiceProvider)
        'Шифруем
        Dim objEncoding As UnicodeEncoding = New UnicodeEncoding()
        ' A Nothing value makes GetBytes throw before the element is created. PKCS#1 v1.5 padding
        ' (False) allows at most 117 bytes with a 128-byte modulus, which is 58 UTF-16 characters,
        ' and a longer value throws here.
        Dim btDecrypt As Byte() = objEncoding.GetBytes(value)
        Dim btEncrypt As Byte() = cr.Encrypt(btDecrypt, False)

        cr = Nothing
        'добавим узел в документ
        Dim xElmnt As XmlNode = xElmntIngred.AppendChild(xDoc.CreateElement(nameNode))
        ' An empty value is still encrypted, but it is stored as "_", which ReadStringNode turns
        ' back into its default.
        If value <> "" Then
            xElmnt.InnerText = SpecialString(btEncrypt)
        Else
            xElmnt.InnerText = "_"
        End If
    End Sub

    ''' <summary>
    ''' Читаем текстовое поле
    ''' </summary>
    Private Function ReadStringNode(ByRef xElem As XmlNode, ByVal def As String, ByVal cr As RSACryptoServiceProvider) As String
        If xElem Is Nothing Then Return def
        'Читаем
        Dim result As String = xElem.InnerText
        ' The pointer moves on even for an empty or "_" element, so a placeholder still uses up
        ' its slot in LoadX's order.
        If Len(result) = 0 Or result = "_" Then result = def
        xElem = xElem.NextSibling
        If result = def Then Return def

        'Расшифровываем
        Dim objEncoding As UnicodeEncoding = New UnicodeEncoding()
        ' Each dash-separated part is read as hex, for example "A" gives 10 and "FF" gives 255, so
        ' both the padded and the unpadded forms that Hex produces are accepted.
        Dim s1() As String = result.Split("-")

        Dim ls As New List(Of Byte)
        For Each nm As String In s1
            ls.Add(CByte(Val("&h" & nm)))
        Next

        Dim btDecrypt As Byte() = ls.ToArray
        ' The bytes are decrypted with the same PKCS#1 v1.5 padding used in AddStringNode and
        ' decoded as UTF-16, matching UnicodeEncoding in AddStringNode.
        Dim btEncrypt As Byte() = cr.Decrypt(btDecrypt, False)
        cr = Nothing

        Return objEncoding.GetString(btEncrypt)
    End Function

    ''' <summary>
    ''' Байты в шестнадцатеричную строку через дефис
    ''' </summary>
    Private Function SpecialString(ByVal bc As Byte()) As String
        ' Hex adds no leading zero: the bytes {10, 255} give "A-FF-", and Left then drops the
        ' trailing dash. An empty array would pass length -1 to Left, which throws.
        Dim result As String = ""

        For Each b As Byte In bc
            result &= Hex(b) & "-"
        Next
        Return Left(result, result.Length - 1)
    End Function

#End Region

End Class
