' Numeric ids for string-table resources, one per user-facing text: progress messages for database
' creation, upgrading, copying and saving, captions for pricing and budget columns, tree and
' settings labels, and error messages.
Imports NodeLib
Imports KernelRegistry

Module modResources
    ''' <summary>
    ''' Values run consecutively from 101 to 181 with no gaps, 81 entries in all, so an entry
    ''' appended at the end would take 182; renumbering an existing member would point its name at a
    ''' different string.
    ''' </summary>
    Public Enum enmStringTable
        RES_DATABASE = 101
        RES_PROJECT = 102
        RES_READING_STATIC_DATA = 103
        RES_READING_STATIC = 104
        RES_READING_REGISTER = 105
        RES_READING_PROPERTYTYPES = 106
        RES_READING_PROPERTIES = 107
        RES_READING_REGISTERINFO = 108
        RES_CREATING_DATABASEFILE = 109
        RES_CREATING_DATABASE = 110
        RES_ON = 111
        RES_CREATING_DBSTRUCTURE = 112
        RES_FORMATTING_DATABASE = 113
        RES_CREATING_DBINFO = 114
        RES_DEFAULT_LANG = 115
        RES_REGISTER_DATABASE = 116
        RES_OPENING_DATABASE = 117
        RES_DELETING_DATABASE = 118
        RES_UPGRADE_FINISHED = 119
        RES_UPGRADING_TO_VERSION = 120
        RES_FORMATTING_NEW_PROPERTIES = 121
        RES_CONTINUES = 122
        RES_DATABASES = 123
        RES_CANCELLED = 124
        ''' <summary>
        ''' RES_DEFAULT_PORTAL (125) and RES_DEFAULT_PORTAL2 (181) are separate ids, so each can
        ''' hold its own text.
        ''' </summary>
        RES_DEFAULT_PORTAL = 125
        RES_DESKTOP = 126
        RES_SELECTED_UNITS = 127
        RES_DELETING = 128
        RES_MULTI_COPYING = 129
        RES_SAVING = 130
        RES_WAS_NOT_SAVED = 131
        RES_NOT_CONNECTED_TO_DATABASE = 132
        RES_CREATED_AS_NEW_UNIT = 133
        RES_COPYING = 134
        RES_ADDED_AS = 135
        RES_ADDING = 136
        RES_COPYING_AND_ADDING = 137
        RES_COPY_OF = 138
        ''' <summary>
        ''' From 139 to 155 the entries caption pricing and budget figures, including the sums at
        ''' 153 to 155.
        ''' </summary>
        RES_DESCRIPTION = 139
        RES_AMOUNT = 140
        RES_UNIT = 141
        RES_KF = 142
        RES_MF = 143
        RES_PRICE_PR_UNIT = 144
        RES_COSTPRICE = 145
        RES_DG = 146
        RES_SALESPRICE = 147
        RES_ACTUAL_PRICE = 148
        RES_ACTUAL_UNIT_PRICE = 149
        RES_COSTBUDGET = 150
        RES_SALESBUDGET = 151
        RES_INDEX_FOLLOWUP = 152
        RES_COSTPRICE_SUM = 153
        RES_SALESPRICE_SUM = 154
        RES_ACTUALPRICE_SUM = 155
        RES_BULDINGPART = 156
        RES_DETAILS = 157
        RES_CASE_BIG = 158
        RES_DATE_BIG = 159
        RES_PROPERTIES = 160
        RES_CONTROLITEMS = 161
        RES_UNITTYPES = 162
        RES_LANGUAGE = 163
        RES_CONNECTIONS = 164
        RES_MY_COMPUTER = 165
        RES_DEFAULT_CURR = 166
        RES_PROPERTYTYPES = 167
        RES_REGISTER_NODE = 168
        RES_NEW_MESSAGE = 169
        RES_NEW_USER = 170
        ''' <summary>
        ''' From 171 to 180 the entries are failure texts, covering copying, login, registration,
        ''' database, demo limit, unit type, connection and credential problems.
        ''' </summary>
        RES_CANT_CREATE_COPY = 171
        RES_DBDESCR_MISSING = 172
        RES_ERROR_DURING_LOGIN = 173
        RES_TRY_AGAIN = 174
        RES_ERROR_DURING_REGISTER = 175
        RES_ERROR_IN_DATABASE = 176
        RES_ERROR_DEMO_LIMITS = 177
        RES_INVALID_UNIT_TYPE = 178
        RES_ERROR_CONNECTION = 179
        RES_MISSING_CREDENTIALS = 180
        RES_DEFAULT_PORTAL2 = 181
    End Enum
End Module
