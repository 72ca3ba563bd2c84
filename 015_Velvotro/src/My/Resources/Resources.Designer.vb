Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Velvotro.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Looks up a localized string similar to IF EXIST [FILENAME] goto END
        'CREATEDB [FILENAME]
        'IF ErrorLevel 1 goto ERR
        ':END
        'exit
        ':ERR
        'PAUSE.
        '</summary>
        Friend ReadOnly Property createjet4() As String
            Get
                Return ResourceManager.GetString("createjet4", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to loadsql7 [SERVER] [NAME] [FILENAME]
        'IF ErrorLevel 1 PAUSE.
        '</summary>
        Friend ReadOnly Property createSQL7() As String
            Get
                Return ResourceManager.GetString("createSQL7", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_CONNECTIONS_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_CONNECTIONS_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_CONTROL_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_CONTROL_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_CONTROL_TEXT() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_CONTROL_TEXT", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_DESCRIPTION_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_DESCRIPTION_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_DRAWINGREF_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_DRAWINGREF_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_ENVIRONMENT_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_ENVIRONMENT_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_EXTENT_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_EXTENT_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_ID_NAME_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_ID_NAME_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_MANAGMENT_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_MANAGMENT_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_MANAGMENT_TEXT() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_MANAGMENT_TEXT", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_SURFACE_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_SURFACE_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_TITLE_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_TITLE_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_WEATHER_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_WEATHER_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_WORK_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_WORK_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_CP_WORKENVIRON_HELP() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_CP_WORKENVIRON_HELP", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Byte[].
        '</summary>
        Friend ReadOnly Property CUSTOM_DK_DT_RM_DESCRIPTION_TEXT() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_DK_DT_RM_DESCRIPTION_TEXT", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to CREATEDB [FILENAME]
        '</summary>
        Friend ReadOnly Property formatdb() As String
            Get
                Return ResourceManager.GetString("formatdb", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Необходимо перезапустить приложание..
        '</summary>
        Friend ReadOnly Property RES_APPLICATION_MUST_BE_RESTARTED() As String
            Get
                Return ResourceManager.GetString("RES_APPLICATION_MUST_BE_RESTARTED", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Создание базы данных....
        '</summary>
        Friend ReadOnly Property RES_CREATING_DATABASE() As String
            Get
                Return ResourceManager.GetString("RES_CREATING_DATABASE", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Создание файла базы данных....
        '</summary>
        Friend ReadOnly Property RES_CREATING_DATABASEFILE() As String
            Get
                Return ResourceManager.GetString("RES_CREATING_DATABASEFILE", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Создание информации....
        '</summary>
        Friend ReadOnly Property RES_CREATING_DBINFO() As String
            Get
                Return ResourceManager.GetString("RES_CREATING_DBINFO", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Создание структуры базы данных....
        '</summary>
        Friend ReadOnly Property RES_CREATING_DBSTRUCTURE() As String
            Get
                Return ResourceManager.GetString("RES_CREATING_DBSTRUCTURE", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Форматирование базы данных....
        '</summary>
        Friend ReadOnly Property RES_FORMATTING_DATABASE() As String
            Get
                Return ResourceManager.GetString("RES_FORMATTING_DATABASE", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to ВКЛ.
        '</summary>
        Friend ReadOnly Property RES_ON() As String
            Get
                Return ResourceManager.GetString("RES_ON", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Чтение свойств....
        '</summary>
        Friend ReadOnly Property RES_READING_PROPERTIES() As String
            Get
                Return ResourceManager.GetString("RES_READING_PROPERTIES", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Чтение типов свойств....
        '</summary>
        Friend ReadOnly Property RES_READING_PROPERTYTYPES() As String
            Get
                Return ResourceManager.GetString("RES_READING_PROPERTYTYPES", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Чтение регистра....
        '</summary>
        Friend ReadOnly Property RES_READING_REGISTER() As String
            Get
                Return ResourceManager.GetString("RES_READING_REGISTER", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Чтение регистра на нужной странице....
        '</summary>
        Friend ReadOnly Property RES_READING_REGISTERINFO() As String
            Get
                Return ResourceManager.GetString("RES_READING_REGISTERINFO", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Чтение регистра на странице....
        '</summary>
        Friend ReadOnly Property RES_READING_STATIC() As String
            Get
                Return ResourceManager.GetString("RES_READING_STATIC", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Регистрация базы данных в системном регистре....
        '</summary>
        Friend ReadOnly Property RES_REGISTER_DATABASE() As String
            Get
                Return ResourceManager.GetString("RES_REGISTER_DATABASE", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Индекс с таким именем уже существует..
        '</summary>
        Friend ReadOnly Property RES_SAME_INDEX_EXISTS() As String
            Get
                Return ResourceManager.GetString("RES_SAME_INDEX_EXISTS", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Процесс обновления базы данных завершен. Все нужные свойства созданы и работоспособны.
        '</summary>
        Friend ReadOnly Property RES_UPGRADE_FINISHED() As String
            Get
                Return ResourceManager.GetString("RES_UPGRADE_FINISHED", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Происходит обновление старой базы данных, пожалуйста подождите....
        '</summary>
        Friend ReadOnly Property str101() As String
            Get
                Return ResourceManager.GetString("str101", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Обновление мета данных с таблицы свойств - страница....
        '</summary>
        Friend ReadOnly Property str102() As String
            Get
                Return ResourceManager.GetString("str102", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Обновление мета данных с таблицы свойств - карточка проекта....
        '</summary>
        Friend ReadOnly Property str103() As String
            Get
                Return ResourceManager.GetString("str103", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Сохраняется указатель....
        '</summary>
        Friend ReadOnly Property str111() As String
            Get
                Return ResourceManager.GetString("str111", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Обновление таблиц метаданных (STATICDEF)....
        '</summary>
        Friend ReadOnly Property str115() As String
            Get
                Return ResourceManager.GetString("str115", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Удаление временых данных.....
        '</summary>
        Friend ReadOnly Property str117() As String
            Get
                Return ResourceManager.GetString("str117", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Сохранение патамеров конфигурации....
        '</summary>
        Friend ReadOnly Property str118() As String
            Get
                Return ResourceManager.GetString("str118", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Подключение локальной базы данных....
        '</summary>
        Friend ReadOnly Property str119() As String
            Get
                Return ResourceManager.GetString("str119", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Чтение свойств страниц....
        '</summary>
        Friend ReadOnly Property str120() As String
            Get
                Return ResourceManager.GetString("str120", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to База данных успешно создана....
        '</summary>
        Friend ReadOnly Property str121() As String
            Get
                Return ResourceManager.GetString("str121", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Происходит создание файла базы данных....
        '</summary>
        Friend ReadOnly Property str122() As String
            Get
                Return ResourceManager.GetString("str122", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend ReadOnly Property str123() As String
            Get
                Return ResourceManager.GetString("str123", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Происходит создание п ериферийной таблицы  мета-данных....
        '</summary>
        Friend ReadOnly Property str124() As String
            Get
                Return ResourceManager.GetString("str124", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Происходит создание структуры базы данных....
        '</summary>
        Friend ReadOnly Property str125() As String
            Get
                Return ResourceManager.GetString("str125", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание, все отменено....
        '</summary>
        Friend ReadOnly Property str126() As String
            Get
                Return ResourceManager.GetString("str126", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to НЕ ЗНАЮ....
        '</summary>
        Friend ReadOnly Property str127() As String
            Get
                Return ResourceManager.GetString("str127", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание! Файл базы данных уже существует, и будет сейчас переписан. Если Вы не хотите этого, то немедленно нажмите кнопку ОТМЕНА.....
        '</summary>
        Friend ReadOnly Property str128() As String
            Get
                Return ResourceManager.GetString("str128", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание! Процесс форматирования базы данных требует, чтобы все подключения к базе данных были закрыты. А поэтому, закройте все подключения к базам данных перед запуском этого процесса вручную....
        '</summary>
        Friend ReadOnly Property str129() As String
            Get
                Return ResourceManager.GetString("str129", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание! Эта операция требует исключительного доступа....
        '</summary>
        Friend ReadOnly Property str130() As String
            Get
                Return ResourceManager.GetString("str130", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание! Сейчас начнется Удаление Всех данных.....
        '</summary>
        Friend ReadOnly Property str131() As String
            Get
                Return ResourceManager.GetString("str131", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to НЕ ЗНАЮ....
        '</summary>
        Friend ReadOnly Property str132() As String
            Get
                Return ResourceManager.GetString("str132", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание! Файл базы данных уже существует, и будет сейчас удален. Если Вы не хотите этого, то немедленно нажмите кнопку ОТМЕНА.....
        '</summary>
        Friend ReadOnly Property str133() As String
            Get
                Return ResourceManager.GetString("str133", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить файл базы данных....
        '</summary>
        Friend ReadOnly Property str134() As String
            Get
                Return ResourceManager.GetString("str134", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пропущено обновление файла базы данных....
        '</summary>
        Friend ReadOnly Property str135() As String
            Get
                Return ResourceManager.GetString("str135", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить Существующий файл базы данных....
        '</summary>
        Friend ReadOnly Property str136() As String
            Get
                Return ResourceManager.GetString("str136", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить периферийную таблицу мета данных....
        '</summary>
        Friend ReadOnly Property str137() As String
            Get
                Return ResourceManager.GetString("str137", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить старую базу данных на более новую....
        '</summary>
        Friend ReadOnly Property str138() As String
            Get
                Return ResourceManager.GetString("str138", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить периферийную таблицу мета-данных....
        '</summary>
        Friend ReadOnly Property str139() As String
            Get
                Return ResourceManager.GetString("str139", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить периферийную таблицу мета-данных до более новой....
        '</summary>
        Friend ReadOnly Property str140() As String
            Get
                Return ResourceManager.GetString("str140", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить структуру базы данных....
        '</summary>
        Friend ReadOnly Property str141() As String
            Get
                Return ResourceManager.GetString("str141", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить структуру базы данных до более новой....
        '</summary>
        Friend ReadOnly Property str142() As String
            Get
                Return ResourceManager.GetString("str142", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить файл YSDB базу....
        '</summary>
        Friend ReadOnly Property str143() As String
            Get
                Return ResourceManager.GetString("str143", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Пробую обновить файл YSDB до более новой....
        '</summary>
        Friend ReadOnly Property str144() As String
            Get
                Return ResourceManager.GetString("str144", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Файл базы данных , найден сбиты мета таблицы....
        '</summary>
        Friend ReadOnly Property str145() As String
            Get
                Return ResourceManager.GetString("str145", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Обновление мета-данных с таблицы свойсств - структура....
        '</summary>
        Friend ReadOnly Property str146() As String
            Get
                Return ResourceManager.GetString("str146", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend ReadOnly Property str147() As String
            Get
                Return ResourceManager.GetString("str147", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Происходит создание расширенной таблицы мета-данных....
        '</summary>
        Friend ReadOnly Property str148() As String
            Get
                Return ResourceManager.GetString("str148", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Cоздание архива....
        '</summary>
        Friend ReadOnly Property str149() As String
            Get
                Return ResourceManager.GetString("str149", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Cоздание архива - Обновление....
        '</summary>
        Friend ReadOnly Property str150() As String
            Get
                Return ResourceManager.GetString("str150", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Cоздание архива - не найден....
        '</summary>
        Friend ReadOnly Property str151() As String
            Get
                Return ResourceManager.GetString("str151", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Процесс создания архива - подключение....
        '</summary>
        Friend ReadOnly Property str152() As String
            Get
                Return ResourceManager.GetString("str152", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Процесс создания архива - настройка....
        '</summary>
        Friend ReadOnly Property str153() As String
            Get
                Return ResourceManager.GetString("str153", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Процесс создания архива - удаление....
        '</summary>
        Friend ReadOnly Property str154() As String
            Get
                Return ResourceManager.GetString("str154", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to База данных успешно создана....
        '</summary>
        Friend ReadOnly Property str155() As String
            Get
                Return ResourceManager.GetString("str155", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to База данных успешно форматирована....
        '</summary>
        Friend ReadOnly Property str156() As String
            Get
                Return ResourceManager.GetString("str156", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to База данных успешно подключена....
        '</summary>
        Friend ReadOnly Property str157() As String
            Get
                Return ResourceManager.GetString("str157", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to База данных на нижний уровень удалена....
        '</summary>
        Friend ReadOnly Property str158() As String
            Get
                Return ResourceManager.GetString("str158", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string.
        '</summary>
        Friend ReadOnly Property str159() As String
            Get
                Return ResourceManager.GetString("str159", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Расширенная таблица свойств не найдена....
        '</summary>
        Friend ReadOnly Property str160() As String
            Get
                Return ResourceManager.GetString("str160", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Расширенная таблица свойств очищена....
        '</summary>
        Friend ReadOnly Property str161() As String
            Get
                Return ResourceManager.GetString("str161", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Расширенная таблица свойств проходит процесс обновления....
        '</summary>
        Friend ReadOnly Property str162() As String
            Get
                Return ResourceManager.GetString("str162", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Периферийная таблица свойств не найдена....
        '</summary>
        Friend ReadOnly Property str163() As String
            Get
                Return ResourceManager.GetString("str163", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Периферийная таблица свойств очищена....
        '</summary>
        Friend ReadOnly Property str164() As String
            Get
                Return ResourceManager.GetString("str164", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Периферийная таблица свойств проходит процесс обновления....
        '</summary>
        Friend ReadOnly Property str165() As String
            Get
                Return ResourceManager.GetString("str165", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Происходит обновление мета таблици свойств....
        '</summary>
        Friend ReadOnly Property str166() As String
            Get
                Return ResourceManager.GetString("str166", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Файл базы данных поврежден. Таблицы метаинформации отсутствуют. Работа с базой невозможна....
        '</summary>
        Friend ReadOnly Property str167() As String
            Get
                Return ResourceManager.GetString("str167", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание! Ваша локальная база данных содержит старую информацию, которая нуждается в обновлении до более новой, и перезаписать информацию будет нельзя....
        '</summary>
        Friend ReadOnly Property str168() As String
            Get
                Return ResourceManager.GetString("str168", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Установка расширенных  свойств и обновление расширенной таблицы метаданных....
        '</summary>
        Friend ReadOnly Property str169() As String
            Get
                Return ResourceManager.GetString("str169", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Внимание! Ваша локальная база данных содержит информацию, которая не соответствует текущей версии программы, и перезаписать информацию будет нельзя....
        '</summary>
        Friend ReadOnly Property str170() As String
            Get
                Return ResourceManager.GetString("str170", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to База данных успешно обновлена....
        '</summary>
        Friend ReadOnly Property str171() As String
            Get
                Return ResourceManager.GetString("str171", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Файл базы данных не является файлом базы данных требуемого формата. Его удаление невозможно....
        '</summary>
        Friend ReadOnly Property str172() As String
            Get
                Return ResourceManager.GetString("str172", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Ошибка при форматировании базы данных....
        '</summary>
        Friend ReadOnly Property str173() As String
            Get
                Return ResourceManager.GetString("str173", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Ошибка при удалении базы данных....
        '</summary>
        Friend ReadOnly Property str174() As String
            Get
                Return ResourceManager.GetString("str174", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Система не смогла найти или подключить локальную базу данных. Процесс завершен неудачей....
        '</summary>
        Friend ReadOnly Property str175() As String
            Get
                Return ResourceManager.GetString("str175", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Не известный тип проекта....
        '</summary>
        Friend ReadOnly Property str176() As String
            Get
                Return ResourceManager.GetString("str176", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Ошибка при создании файла базы данных:....
        '</summary>
        Friend ReadOnly Property str177() As String
            Get
                Return ResourceManager.GetString("str177", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to ВЫКЛ.
        '</summary>
        Friend ReadOnly Property str178() As String
            Get
                Return ResourceManager.GetString("str178", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Файл не является файлом YSDB типа....
        '</summary>
        Friend ReadOnly Property str179() As String
            Get
                Return ResourceManager.GetString("str179", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Формат , найденной базы данных не поддерживает автоматическое обновление. Для обновления Вам нужно воспользоваться предыдущими версиями программы. Обновление невозможно....
        '</summary>
        Friend ReadOnly Property str180() As String
            Get
                Return ResourceManager.GetString("str180", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Файл архива YSDB не найден....
        '</summary>
        Friend ReadOnly Property str181() As String
            Get
                Return ResourceManager.GetString("str181", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
