Imports System.Text
Imports System.Xml
Imports System.Security.Cryptography

Namespace 类.XML
''' <summary>
''' Keeps one XML settings file whose root is Account. The root holds an Option element with QQpath
''' and QQDRQ_V, and a Record element whose ID children each carry one account as attributes. Every
''' method loads the whole file from xmlFilePath, changes it in memory and saves it back, so no
''' state is kept between calls. The V1_1 methods, UpdateAccount and GetMaxKeyId use another layout,
''' where Number elements sit directly under the root and hold their fields as child elements.
''' </summary>
Public Class XML操作

#Region "提供初始化存储QQ账号、QQ路径、QQ逗你玩版本号的"

    '提供初始化存储QQ账号、QQ路径、QQ逗你玩版本号的
    Public Sub CreateXmlFile(ByVal xmlFilePath As String)
        ' After this method the file holds at least <Account><Option><QQpath val=""/><QQDRQ_V
        ' val="" DuoYongHu=""/></Option><Record/></Account>; elements that already exist keep
        ' their values, so calling it again adds nothing.
        Dim newXmlDoc As XmlDocument
        Dim Root As XmlElement
        ' A missing file starts from an empty Account root; an existing one is loaded as is, and
        ' Load throws XmlException if it is not well-formed.
        If Not System.IO.File.Exists(xmlFilePath) Then
            newXmlDoc = New XmlDocument()
            newXmlDoc.LoadXml("<Account></Account>")
            Root = newXmlDoc.DocumentElement
        Else
            newXmlDoc = New XmlDocument()
            newXmlDoc.Load(xmlFilePath)
            Root = newXmlDoc.DocumentElement
        End If

        Dim xn1 As XmlNode
        ' GetElementsByTagName searches the whole document, so an Option found anywhere is reused;
        ' a new one is only created here and is attached to the root further down.
        If newXmlDoc.GetElementsByTagName("Option").Count = 0 Then
            xn1 = newXmlDoc.CreateElement("Option")
        Else
            xn1 = newXmlDoc.GetElementsByTagName("Option").Item(0)
        End If
        ' The new QQpath is appended to xn1 even before xn1 joins the document, which works
        ' because CreateElement already ties the node to newXmlDoc.
        If newXmlDoc.GetElementsByTagName("QQpath").Count = 0 Then
            Dim QQpathElement = newXmlDoc.CreateElement("QQpath")
            Dim valProperty = newXmlDoc.CreateNode(XmlNodeType.Attribute, "val", "")
            valProperty.Value = ""
            QQpathElement.Attributes.SetNamedItem(valProperty)
            xn1.AppendChild(QQpathElement)
        End If
        ' Both attributes start empty, and GetQidong reads an empty DuoYongHu as False.
        If newXmlDoc.GetElementsByTagName("QQDRQ_V").Count = 0 Then
            Dim QQDRQ_VElement = newXmlDoc.CreateElement("QQDRQ_V")
            Dim DuoYongHuProperty = newXmlDoc.CreateNode(XmlNodeType.Attribute, "DuoYongHu", "")
            Dim valProperty = newXmlDoc.CreateNode(XmlNodeType.Attribute, "val", "")
            valProperty.Value = ""
            QQDRQ_VElement.Attributes.SetNamedItem(valProperty)
            DuoYongHuProperty.Value = ""
            QQDRQ_VElement.Attributes.SetNamedItem(DuoYongHuProperty)
            xn1.AppendChild(QQDRQ_VElement)
        End If

        Dim xn2 As XmlNode
        If newXmlDoc.GetElementsByTagName("Record").Count = 0 Then
            xn2 = newXmlDoc.CreateElement("Record")
        Else
            xn2 = newXmlDoc.GetElementsByTagName("Record").Item(0)
        End If

        ' AppendChild first removes a node from its current place, so an existing Option or Record
        ' is moved rather than copied, and the root ends with Option followed by Record.
        Root.AppendChild(xn1)
        Root.AppendChild(xn2)

        newXmlDoc.Save(xmlFilePath)
    End Sub
    '提供初始化存储QQ路径的
    Public Function GetQQPath(ByVal xmlFilePath As String) As String
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        ' Reads the first QQpath in document order; the file must have gone through CreateXmlFile,
        ' because a missing element or val attribute leaves Nothing and the property access then
        ' throws NullReferenceException.
        Dim node As XmlNode = xmlFile.GetElementsByTagName("QQpath").Item(0)
        Return node.Attributes.GetNamedItem("val").Value
    End Function
    'XML更新QQ路径的
    Public Sub UpdateQQPath(ByVal xmlFilePath As String, ByVal qqPath As String)
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        Dim node As XmlNode = xmlFile.GetElementsByTagName("QQpath").Item(0)
        ' Only an existing val attribute is changed; unlike UpdateQidong, nothing is created when
        ' it is missing.
        Dim nodeAtt As XmlNode = node.Attributes.GetNamedItem("val")
        nodeAtt.Value = qqPath
        xmlFile.Save(xmlFilePath)
    End Sub

    '提供初始化存储QQDRQ_V的
    Public Function GetQQDRQ_V(ByVal xmlFilePath As String) As String
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)

        ' Same lookup as GetQQPath, but on the first QQDRQ_V element.
        Dim myNode As XmlNode = xmlFile.GetElementsByTagName("QQDRQ_V").Item(0)
        Return myNode.Attributes.GetNamedItem("val").Value
    End Function
    'XML更新QQDRQ_V的
    Public Sub UpdateQQDRQ_V(ByVal xmlFilePath As String, ByVal QQDRQ_V As String)
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        Dim myNode As XmlNode = xmlFile.GetElementsByTagName("QQDRQ_V").Item(0)
        Dim nodeAtt As XmlNode = myNode.Attributes.GetNamedItem("val")
        nodeAtt.Value = QQDRQ_V
        xmlFile.Save(xmlFilePath)
    End Sub

#End Region

    '提供初始化存储多用户启动的方法
    Public Function GetQidong(ByVal xmlFilePath As String) As Boolean
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        Dim result As Boolean = False

        ' The QQDRQ_V element must exist or this line throws; only its DuoYongHu attribute may be
        ' absent.
        Dim myNodeAtt = xmlFile.GetElementsByTagName("QQDRQ_V").Item(0).Attributes.GetNamedItem("DuoYongHu")
        If myNodeAtt Is Nothing Then
            ' Nothing converted to Boolean is False, so a missing attribute reads as not enabled.
            Return Nothing
        End If

        If myNodeAtt.Value = "" Then
        Else
            ' VB's string-to-Boolean conversion accepts True or False in any case and also numeric
            ' text, where nonzero is True; for example "1" gives True and "abc" throws
            ' InvalidCastException.
            If CType(myNodeAtt.Value, Boolean) Then
                Return True
            End If
        End If

        Return False
    End Function

    'XML更新多用户启动的方法
    Public Sub UpdateQidong(ByVal xmlFilePath As String, ByVal DuoYongHu As String)
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        Dim myNode As XmlNode = xmlFile.GetElementsByTagName("QQDRQ_V").Item(0)
        ' DuoYongHu may be absent on QQDRQ_V, so it is created on demand here instead of failing;
        ' the QQDRQ_V element itself must already exist.
        Dim myNodeAtt As XmlNode = myNode.Attributes.GetNamedItem("DuoYongHu")

        If myNodeAtt Is Nothing Then
            Dim DuoYongHuProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "DuoYongHu", "")
            DuoYongHuProperty.Value = DuoYongHu
            myNode.Attributes.SetNamedItem(DuoYongHuProperty)
        Else
            myNodeAtt.Value = DuoYongHu
        End If

        xmlFile.Save(xmlFilePath)
    End Sub

#Region "独立存储QQ账号信息的"

    '存储所有QQ账号的，带XML文件
    Public Sub AddAccount(ByVal xmlFilePath As String, ByVal item As QQAccount)
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        Dim record As XmlNode
        Dim rootEl As XmlElement = xmlFile.DocumentElement
        ' A file that lacks Record gets one appended to its root, so this works on any existing
        ' file with a root element, even one CreateXmlFile never touched.
        If xmlFile.GetElementsByTagName("Record").Count = 0 Then
            Dim xn As XmlNode = xmlFile.CreateElement("Record")
            rootEl.AppendChild(xn)
        End If
        record = xmlFile.GetElementsByTagName("Record").Item(0)

        ' Each account becomes one ID element with eight attributes; no existing ID with the same
        ' Number is looked for, so adding the same account twice yields two entries.
        Dim idEle = xmlFile.CreateElement("ID")

        Dim numberProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "Number", "")
        numberProperty.Value = item.Number
        idEle.Attributes.SetNamedItem(numberProperty)

        Dim nameProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "Name", "")
        nameProperty.Value = item.name
        idEle.Attributes.SetNamedItem(nameProperty)

        Dim PasswordProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "Password", "")
        PasswordProperty.Value = item.password
        idEle.Attributes.SetNamedItem(PasswordProperty)

        Dim liebiaoProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "liebiao", "")
        ' CStr on a Boolean gives "True" or "False", which GetAllAccount turns back with CBool.
        liebiaoProperty.Value = CStr(item.liebiao)
        idEle.Attributes.SetNamedItem(liebiaoProperty)

        Dim isStealthProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "IsStealth", "")
        isStealthProperty.Value = item.isStealth
        idEle.Attributes.SetNamedItem(isStealthProperty)

        Dim keyidProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "KeyId", "")
        keyidProperty.Value = item.keyId
        idEle.Attributes.SetNamedItem(keyidProperty)

        Dim flashKeyProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "FlashKey", "")
        flashKeyProperty.Value = item.flashKey
        idEle.Attributes.SetNamedItem(flashKeyProperty)

        Dim lastLoginTimeProperty = xmlFile.CreateNode(XmlNodeType.Attribute, "LastLoginTime", "")
        lastLoginTimeProperty.Value = item.lastLoginTime
        idEle.Attributes.SetNamedItem(lastLoginTimeProperty)

        ' The new ID goes to the end of the first Record, so GetAllAccount returns accounts in the
        ' order they were added.
        record.AppendChild(idEle)
        xmlFile.Save(xmlFilePath)
    End Sub

    '取得所有已存的QQ账号，带XML文件
    Public Function GetAllAccount(ByVal xmlFilePath As String) As List(Of QQAccount)
        Try
            Dim allItem = New List(Of QQAccount)
            Dim xmlFile As XmlDocument = New XmlDocument()
            xmlFile.Load(xmlFilePath)
            ' Only the first Record is read; a file without one throws here.
            Dim myNodeList = xmlFile.GetElementsByTagName("Record").Item(0).ChildNodes
            For Each xn As XmlNode In myNodeList
                ' Children other than ID are skipped; each ID must carry all eight attributes
                ' AddAccount writes, because ItemOf returns Nothing for a missing one and reading
                ' Value then throws.
                If xn.Name = "ID" Then
                    Dim Item = New QQAccount
                    Dim xa As XmlAttributeCollection = xn.Attributes
                    Item.Number = xa.ItemOf("Number").Value
                    Item.name = xa.ItemOf("Name").Value
                    Item.password = xa.ItemOf("Password").Value
                    Item.lastLoginTime = xa.ItemOf("LastLoginTime").Value
                    Item.keyId = xa.ItemOf("KeyId").Value
                    ' CBool restores the flag from "True" or "False"; an empty or other
                    ' non-Boolean text throws InvalidCastException.
                    Item.liebiao = CBool(xa.ItemOf("liebiao").Value)
                    Item.isStealth = xa.ItemOf("IsStealth").Value
                    Item.flashKey = xa.ItemOf("FlashKey").Value
                    allItem.Add(Item)
                End If
            Next
            Return allItem
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '根据已存的账号删除指定QQ账号，带XML文件
    Public Sub DeleteAccount(ByVal xmlFilePath As String, ByVal items As List(Of QQAccount))
        Try
            Dim xmlFile As XmlDocument = New XmlDocument()
            xmlFile.Load(xmlFilePath)
            Dim myNodeList As XmlNodeList = xmlFile.GetElementsByTagName("Record").Item(0).ChildNodes
            ' Each requested account rescans all children, and matching is by Number alone, so the
            ' other fields of item play no part.
            For Each item As QQAccount In items
                ' ChildNodes is a live list, so it is copied with ToList before anything is
                ' removed; removing while enumerating the live list would shift the remaining
                ' siblings.
                For Each myNode As XmlNode In myNodeList.Cast(Of XmlNode)().ToList()
                    Dim myAttributes As XmlAttributeCollection = myNode.Attributes
                    ' Every ID whose Number matches is removed, duplicates included; an account
                    ' that is not in the file changes nothing.
                    If myNode.Name = "ID" And myAttributes("Number").Value = item.Number Then
                        Dim parentNode As XmlNode = myNode.ParentNode
                        parentNode.RemoveChild(myNode)
                    End If
                Next
            Next
            ' The file is saved once, after all removals.
            xmlFile.Save(xmlFilePath)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '删除所有已存的QQ账号，带XML文件
    Public Sub DeleteAllAccount(ByVal xmlFilePath As String)
        Try
            Dim xmlFile As XmlDocument = New XmlDocument()
            xmlFile.Load(xmlFilePath)
            ' GetElementsByTagName returns a live list, so the count is taken once and each pass
            ' re-queries and removes the first match; with 3 ID elements the loop runs for 0 to 2
            ' and removes all 3. ID elements are removed wherever they sit, while Record itself
            ' stays.
            Dim items = xmlFile.GetElementsByTagName("ID")
            For Index As Integer = 0 To items.Count - 1 Step 1
                Dim nodeList As XmlNodeList = xmlFile.GetElementsByTagName("ID")
                Dim parentNode As XmlNode = nodeList(0).ParentNode
                parentNode.RemoveChild(nodeList(0))
            Next
            xmlFile.Save(xmlFilePath)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region "联合一起存储账号的"

    '删除所有已存的QQ账号，带XML文件，版本1.1以前还在使用
    Public Sub DeleteAllAccountV1_1(ByVal xmlFilePath As String)
        Try
            Dim xmlFile As XmlDocument = New XmlDocument()
            xmlFile.Load(xmlFilePath)
            ' Same live-list removal as DeleteAllAccount, but for Number elements, which take
            ' their child fields with them.
            Dim items = xmlFile.GetElementsByTagName("Number")
            For Index As Integer = 0 To items.Count - 1 Step 1
                Dim nodeList As XmlNodeList = xmlFile.GetElementsByTagName("Number")
                Dim parentNode As XmlNode = nodeList(0).ParentNode
                parentNode.RemoveChild(nodeList(0))
            Next
            xmlFile.Save(xmlFilePath)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '更新QQ账号信息，带XML文件，现在就是QQ登入器版本1.1以前还在使用
    Public Sub UpdateAccount(ByVal xmlFilePath As String, ByVal item As Account)
        Try
            Dim xmlFile As XmlDocument = New XmlDocument()
            xmlFile.Load(xmlFilePath)
            ' SelectSingleNode("Account") picks the root element; here each account is a Number
            ' element whose ID attribute holds the account number and whose fields are child
            ' elements.
            Dim myNodeList As XmlNodeList = xmlFile.SelectSingleNode("Account").ChildNodes
            For Each myNode As XmlNode In myNodeList
                ' AndAlso means the ID attribute is read only on Number elements, and each of
                ' those needs one.
                If myNode.Name = "Number" AndAlso myNode.Attributes.ItemOf("ID").Value = item.Number Then
                    Dim xmlMyNodes As XmlNodeList = myNode.ChildNodes
                    For Each xmlMyNode As XmlNode In xmlMyNodes
                        ' Only child elements already present are updated; a field with no element
                        ' is not added, and children with other names are left alone.
                        Select Case xmlMyNode.Name
                            Case "Name"
                                xmlMyNode.InnerText = item.name
                            Case "Password"
                                xmlMyNode.InnerText = item.password
                            Case "IsStealth"
                                xmlMyNode.InnerText = item.isStealth
                            Case "KeyId"
                                xmlMyNode.InnerText = item.keyId
                            Case "FlashKey"
                                xmlMyNode.InnerText = item.flashKey
                            Case "LastLoginTime"
                                xmlMyNode.InnerText = item.lastLoginTime
                        End Select
                    Next
                End If
            Next
            xmlFile.Save(xmlFilePath)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '取得已保存的最大KeyID加1，也就是可使用的KeyID，带XML文件，现在就是QQ登入器版本1.1以前还在使用
    Public Function GetMaxKeyId(ByVal xmlFilePath As String) As String
        ' Collects the KeyId text of every Number element, reduces the list to its largest value
        ' and returns that plus one as a string.
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        Dim myNodeList As XmlNodeList = xmlFile.SelectSingleNode("Account").ChildNodes
        Dim newIntList = New ArrayList()
        ' With no KeyId values the loop never runs and the result is "1001".
        Dim retValue As Integer = 1000
        For Each myNode As XmlNode In myNodeList
            If myNode.Name = "Number" Then
                Dim xmlMyNodes As XmlNodeList = myNode.ChildNodes
                For Each xmlMyNode As XmlNode In xmlMyNodes
                    If xmlMyNode.Name = "KeyId" Then
                        newIntList.Add(xmlMyNode.InnerText)
                    End If
                Next
            End If
        Next
        Dim i As Integer
        i = 0
        ' Each pass compares the first two entries and drops the smaller one, or the later one on
        ' a tie, until one is left; for ["1003","1001","1005"] it drops 1001, then 1003, and
        ' returns "1006". Text that is not an integer makes Convert.ToInt32 throw FormatException.
        While (i < newIntList.Count)
            If i + 1 = newIntList.Count Then
                retValue = Convert.ToInt32(newIntList(i))
                Return CStr(retValue + 1)
            ElseIf Convert.ToInt32(newIntList(i)) < Convert.ToInt32(newIntList(i + 1)) Then
                newIntList.RemoveAt(i)
                i = 0
            Else
                newIntList.RemoveAt(i + 1)
            End If
        End While
        Return CStr(retValue + 1)
    End Function

    '对字符串哈希计算后用base64编码，适用于密码、账号这些，带XML文件，现在就是QQ登入器版本1.1以前还在使用
    Public Function HashBase64(ByVal str As String) As String
        Dim buffer As Byte() = New Byte(str.Length) {}
        ' MD5 gives 16 bytes for any UTF-8 input, so the Base64 result is always 24 characters
        ' ending in "==".
        Try
            '1.创建MD5对象
            Dim md5 As MD5 = New MD5CryptoServiceProvider()
            '2.计算哈希值，该方法接收一个类型为 Byte[] 的参数，返回类型为 Byte[]
            buffer = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(str))
            '3.转化成 Base64 编码显示
            Return Convert.ToBase64String(buffer)
        Catch ex As Exception
            ' Any exception inside the Try yields an empty string instead of reaching the caller.
            Return ""
        End Try
    End Function

    '取得所有已存的QQ账号，带XML文件，现在就是QQ登入器版本1.1以前还在使用
    Public Function GetAllAccountV1_1(ByVal xmlFilePath As String) As List(Of Account)
        Dim allItem = New List(Of Account)
        Dim xmlFile As XmlDocument = New XmlDocument()
        xmlFile.Load(xmlFilePath)
        ' Accounts are returned in document order, and root children other than Number are
        ' skipped.
        Dim myNodeList As XmlNodeList = xmlFile.SelectSingleNode("Account").ChildNodes
        For Each myNode As XmlNode In myNodeList
            If myNode.Name = "Number" Then
                Dim Item = New Account
                ' Every Number element needs an ID attribute, otherwise ItemOf returns Nothing and
                ' reading Value throws.
                Item.Number = myNode.Attributes.ItemOf("ID").Value
                Dim xmlMyNodes As XmlNodeList = myNode.ChildNodes
                For Each xmlMyNode As XmlNode In xmlMyNodes
                    ' Fields are filled from child elements by name; a missing child leaves that
                    ' property Nothing, and a repeated one keeps the last text.
                    Select Case xmlMyNode.Name
                        Case "Name"
                            Item.name = xmlMyNode.InnerText
                        Case "Password"
                            Item.password = xmlMyNode.InnerText
                        Case "IsStealth"
                            Item.isStealth = xmlMyNode.InnerText
                        Case "KeyId"
                            Item.keyId = xmlMyNode.InnerText
                        Case "FlashKey"
                            Item.flashKey = xmlMyNode.InnerText
                        Case "LastLoginTime"
                            Item.lastLoginTime = xmlMyNode.InnerText
                    End Select
                Next
                allItem.Add(Item)
            End If
        Next
        Return allItem
    End Function
#End Region
End Class

''' <summary>
''' Account in the attribute layout: AddAccount writes each property as an attribute of an ID
''' element and GetAllAccount reads them back. Every field is text except liebiao, which is stored
''' as "True" or "False".
''' </summary>
Public Class QQAccount
    Private instance As System.ComponentModel.DescriptionAttribute
    Public Property Number As String '账号
    Public Property password As String
    Public Property name As String '昵称
    Public Property isStealth As String '隐身
    Public Property keyId As String
    Public Property liebiao As Boolean
    Public Property flashKey As String
    Public Property lastLoginTime As String

    ''' <summary>
    ''' Sub Account is an ordinary method, not a constructor, since VB constructors are named New;
    ''' New QQAccount runs the implicit parameterless constructor and leaves every property at its
    ''' default.
    ''' </summary>
    Public Sub Account()
    End Sub

    ''' <summary>
    ''' Calling this fills five properties on an existing instance, while keyId, liebiao and
    ''' lastLoginTime keep their current values.
    ''' </summary>
    Sub Account(ByVal number As String, ByVal name As String, ByVal pwd As String, ByVal isStealth As String, ByVal flashkey As String)
        Me.Number = number
        Me.name = name
        Me.password = pwd
        Me.isStealth = isStealth
        Me.flashKey = flashkey
    End Sub
End Class
''' <summary>
''' Account used by UpdateAccount and GetAllAccountV1_1, where Number comes from the ID attribute
''' and the other fields from child elements; unlike QQAccount it has no liebiao field.
''' </summary>
Public Class Account
    Public Property Number As String '账号
    Public Property password As String
    Public Property name As String '昵称
    Public Property isStealth As String '隐身
    Public Property keyId As String
    Public Property flashKey As String
    Public Property lastLoginTime As String

    Public Sub Account()
    End Sub

    Sub Account(ByVal number As String, ByVal name As String, ByVal pwd As String, ByVal isStealth As String, ByVal flashkey As String)
        Me.Number = number
        Me.name = name
        Me.password = pwd
        Me.isStealth = isStealth
        Me.flashKey = flashkey
    End Sub
End Class
End Namespace
