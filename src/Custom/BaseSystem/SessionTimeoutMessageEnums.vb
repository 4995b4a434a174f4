Namespace Custom.BaseSystem
Public Enum SessionTimeoutMessageEnums
    'translated strings. ensure StaticResourceControl is used to translate these values based on the configuration
    <RENVATEC.Utilities.EnumDescription("Session: {0} mins remaining")> SessionTimeoutMessage = 1
    <RENVATEC.Utilities.EnumDescription("Stay Logged In")> SessionWarningButton
    <RENVATEC.Utilities.EnumDescription("Session Timeout Warning")> SessionWarningHeading
    <RENVATEC.Utilities.EnumDescription("You are about to be signed out due to inactivity.")> SessionWarningText
End Enum
End Namespace
