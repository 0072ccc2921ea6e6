Partial Public Class AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Binds the HomeSection table. Each cField constructor adds itself to Fields, so the order of
    ''' these lines is the order that every loop over Fields sees.
    ''' </summary>
    Public Class cHomeSection
        Inherits cTable
        ''' <summary>
        ''' Each Arabic and English variant is a separate column and a field of its own.
        ''' </summary>
        Public ID, Position, Title_AR, Title_EN, Photo, Caption_AR, Caption_EN, Description_AR, Description_EN, LinkAR, LinkEN, BootStrapIcon, Sort_AR, Sort_EN, Show_AR, Show_EN, Special_AR, Special_EN, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            MyBase.New(page, "HomeSection", "HomeSection")
            ID = New cField(Me, "ID", "ID")
            Position = New cField(Me, "Position", "Position")
            Title_AR = New cField(Me, "Title_AR", "Title_AR")
            Title_EN = New cField(Me, "Title_EN", "Title_EN")
            Photo = New cField(Me, "Photo", "Photo")
            Caption_AR = New cField(Me, "Caption_AR", "Caption_AR")
            Caption_EN = New cField(Me, "Caption_EN", "Caption_EN")
            Description_AR = New cField(Me, "Description_AR", "Description_AR")
            Description_EN = New cField(Me, "Description_EN", "Description_EN")
            LinkAR = New cField(Me, "LinkAR", "LinkAR")
            LinkEN = New cField(Me, "LinkEN", "LinkEN")
            BootStrapIcon = New cField(Me, "BootStrapIcon", "BootStrapIcon")
            Sort_AR = New cField(Me, "Sort_AR", "Sort_AR")
            Sort_EN = New cField(Me, "Sort_EN", "Sort_EN")
            Show_AR = New cField(Me, "Show_AR", "Show_AR")
            Show_EN = New cField(Me, "Show_EN", "Show_EN")
            Special_AR = New cField(Me, "Special_AR", "Special_AR")
            Special_EN = New cField(Me, "Special_EN", "Special_EN")
            UserID_Add = New cField(Me, "UserID_Add", "UserID_Add")
            Date_Add = New cField(Me, "Date_Add", "Date_Add")
            UserID_Edit = New cField(Me, "UserID_Edit", "UserID_Edit")
            Date_Edit = New cField(Me, "Date_Edit", "Date_Edit")
            ' Set after the fields exist; ID alone is the key that KeyFilter, KeyUrl and the edit,
            ' copy and delete links use.
            KeyFields = New cField() {ID}
        End Sub
    End Class

    ''' <summary>
    ''' Binds the Users table; the view page shows its FullName column in place of a user ID.
    ''' </summary>
    Public Class cUsers
        Inherits cTable
        Public UserID, UserName, Password, FullName, UserLevel As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            MyBase.New(page, "Users", "Users")
            UserID = New cField(Me, "UserID", "UserID")
            UserName = New cField(Me, "UserName", "UserName")
            Password = New cField(Me, "Password", "Password")
            FullName = New cField(Me, "FullName", "FullName")
            UserLevel = New cField(Me, "UserLevel", "UserLevel")
            KeyFields = New cField() {UserID}
        End Sub
    End Class

    ''' <summary>
    ''' Binds the LogUsers table, keyed by Id.
    ''' </summary>
    Public Class cLogUsers
        Inherits cTable
        Public Id, DateTime, Script, User, Action, zTable, zField As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            MyBase.New(page, "LogUsers", "LogUsers")
            Id = New cField(Me, "Id", "Id")
            DateTime = New cField(Me, "DateTime", "DateTime")
            Script = New cField(Me, "Script", "Script")
            User = New cField(Me, "User", "User")
            Action = New cField(Me, "Action", "Action")
            ' The columns are named Table and Field, but the fields are zTable and zField, so
            ' LoadDbValues reads row("Table") and row("Field"), and the SQL uses [Table] and
            ' [Field].
            zTable = New cField(Me, "zTable", "Table")
            zField = New cField(Me, "zField", "Field")
            KeyFields = New cField() {Id}
        End Sub
    End Class

    ''' <summary>
    ''' Binds ApplicationServices; ServiceName is the text the view page shows for an
    ''' ApplicationServiceID.
    ''' </summary>
    Public Class cApplicationServices
        Inherits cTable
        Public ApplicationServiceID, ApplicationID, ServiceName, ServiceDescription As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            MyBase.New(page, "ApplicationServices", "ApplicationServices")
            ApplicationServiceID = New cField(Me, "ApplicationServiceID", "ApplicationServiceID")
            ApplicationID = New cField(Me, "ApplicationID", "ApplicationID")
            ServiceName = New cField(Me, "ServiceName", "ServiceName")
            ServiceDescription = New cField(Me, "ServiceDescription", "ServiceDescription")
            KeyFields = New cField() {ApplicationServiceID}
        End Sub
    End Class

    ''' <summary>
    ''' Binds Company_AboutDictionary, keyed by DictionaryID, with AboutID and LanguageID as plain
    ''' fields.
    ''' </summary>
    Public Class cCompany_AboutDictionary
        Inherits cTable
        Public DictionaryID, AboutID, LanguageID, Title, Description As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            MyBase.New(page, "Company_AboutDictionary", "Company_AboutDictionary")
            DictionaryID = New cField(Me, "DictionaryID", "DictionaryID")
            AboutID = New cField(Me, "AboutID", "AboutID")
            LanguageID = New cField(Me, "LanguageID", "LanguageID")
            Title = New cField(Me, "Title", "Title")
            Description = New cField(Me, "Description", "Description")
            KeyFields = New cField() {DictionaryID}
        End Sub
    End Class

    ''' <summary>
    ''' Binds Company_About, keyed by AboutID.
    ''' </summary>
    Public Class cCompany_About
        Inherits cTable
        Public AboutID, CompanyID, Title As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            MyBase.New(page, "Company_About", "Company_About")
            AboutID = New cField(Me, "AboutID", "AboutID")
            CompanyID = New cField(Me, "CompanyID", "CompanyID")
            Title = New cField(Me, "Title", "Title")
            KeyFields = New cField() {AboutID}
        End Sub
    End Class

    ''' <summary>
    ''' The custom view of a company's subscriptions to application services, with the company's
    ''' e-mail.
    ''' </summary>
    Public Class cCus_View_CompanyApplicationServices
        Inherits cTable
        ''' <summary>
        ''' zEmail is the one field not stored in CompanyApplicationServices; it comes from the join
        ''' below.
        ''' </summary>
        Public ID, CompanyID, ApplicationID, ApplicationServiceID, FromDate, ToDate, IsActive, IsPaid, zEmail, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            ' TableVar is the view's name and serves the session keys and URL prefix; TableName is
            ' CompanyApplicationServices, the table that Insert, Update and Delete write to.
            MyBase.New(page, "Cus_View_CompanyApplicationServices", "CompanyApplicationServices")
            ' Replaces the default select set by the base constructor, so it must follow
            ' MyBase.New. The LEFT JOIN keeps a subscription whose company has no row, giving it a
            ' null Email. Wrapping the join as a derived table lets filters and sorts use bare
            ' names such as [ID].
            SqlSelect = "SELECT * FROM (SELECT s.*, c.[Email] FROM [dbo].[CompanyApplicationServices] AS s LEFT JOIN [dbo].[Companies] AS c ON c.[CompanyID] = s.[CompanyID]) AS [Cus_View_CompanyApplicationServices]"
            ID = New cField(Me, "ID", "ID")
            CompanyID = New cField(Me, "CompanyID", "CompanyID")
            ApplicationID = New cField(Me, "ApplicationID", "ApplicationID")
            ApplicationServiceID = New cField(Me, "ApplicationServiceID", "ApplicationServiceID")
            FromDate = New cField(Me, "FromDate", "FromDate")
            ToDate = New cField(Me, "ToDate", "ToDate")
            IsActive = New cField(Me, "IsActive", "IsActive")
            IsPaid = New cField(Me, "IsPaid", "IsPaid")
            ' The field named zEmail reads the joined column Email.
            zEmail = New cField(Me, "zEmail", "Email")
            UserID_Add = New cField(Me, "UserID_Add", "UserID_Add")
            Date_Add = New cField(Me, "Date_Add", "Date_Add")
            UserID_Edit = New cField(Me, "UserID_Edit", "UserID_Edit")
            Date_Edit = New cField(Me, "Date_Edit", "Date_Edit")
            ' ID alone is the key, so KeyUrl for row 7 is "ID=7".
            KeyFields = New cField() {ID}
        End Sub
    End Class

    ''' <summary>
    ''' Binds CompanyRequestRegeister, keyed by ID; the field names match the column names as
    ''' spelled.
    ''' </summary>
    Public Class cCompanyRequestRegeister
        Inherits cTable
        Public ID, CompanyName, CompanyMail, CompanyPhone, CompnyAddress, CompanyPassword, IsConfirmed, RegisterDate As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            MyBase.New(page, "CompanyRequestRegeister", "CompanyRequestRegeister")
            ID = New cField(Me, "ID", "ID")
            CompanyName = New cField(Me, "CompanyName", "CompanyName")
            CompanyMail = New cField(Me, "CompanyMail", "CompanyMail")
            ' Used by FldErrMsg only when the language phrases have no error message for this
            ' field.
            CompanyMail.FldDefaultErrMsg = "Incorrect email"
            CompanyPhone = New cField(Me, "CompanyPhone", "CompanyPhone")
            CompnyAddress = New cField(Me, "CompnyAddress", "CompnyAddress")
            CompanyPassword = New cField(Me, "CompanyPassword", "CompanyPassword")
            IsConfirmed = New cField(Me, "IsConfirmed", "IsConfirmed")
            RegisterDate = New cField(Me, "RegisterDate", "RegisterDate")
            ' Same fallback for the registration date's error text.
            RegisterDate.FldDefaultErrMsg = "Incorrect date, format = dd/mm/yyyy"
            KeyFields = New cField() {ID}
        End Sub
    End Class

End Class
