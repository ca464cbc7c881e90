using System;

namespace PelreRex.Exceptions
{
    /// <summary>
    /// A refused licence: ValidateLicenseEx throws it once the reason has been shown to the user.
    /// </summary>
    public class ValidateLicenseExException : Exception { public ValidateLicenseExException(String message, Exception inner = null) : base(message, inner) { } }
    public class UnableToSaveDataOnCommonAppFolder : Exception { public UnableToSaveDataOnCommonAppFolder(String path, Exception ex) : base(Messages.Error_UnableToSaveDataOnCommonAppFolder(path, ex), ex) { } }
    public class NoInternetConnectionException : Exception { public NoInternetConnectionException() : base(Messages.Error_NoInternetConnection()) { } }
    public class LicenseFileCorruptedException : Exception { public LicenseFileCorruptedException() : base(Messages.Error_LicenseFileCorrupted()) { } }
    public class LicenseFileMissingException : Exception { public LicenseFileMissingException() : base(Messages.Error_LicenseFileMissingOnThisComputer()) { } }
    public class VersionCheckServerVersionIsLowerException : Exception { public VersionCheckServerVersionIsLowerException(String latestVersion, String yourVersion) : base(Messages.Error_VersionCheckServerVersionIsLower(latestVersion, yourVersion)) { } }
    public class VersionCheckNoUpgradeLinkException : Exception { public VersionCheckNoUpgradeLinkException() : base(Messages.Error_VersionNoUpgradeLink()) { } }
    public class VersionCheckXMLReadingException : Exception { public VersionCheckXMLReadingException(Exception ex) : base(Messages.Error_VersionCheckXMLReading(ex), ex) { } }
    public class VersionCheckNoVersionOnServerException : Exception { public VersionCheckNoVersionOnServerException() : base(Messages.Error_VersionCheckNoVersionOnServer()) { } }
    public class VersionCheckCompareException : Exception { public VersionCheckCompareException(Exception ex) : base(Messages.Error_VersionCheckCompare(ex), ex) { } }
    public class ProductInfoDownloadException : Exception { public ProductInfoDownloadException(Exception ex) : base(Messages.Error_DownloadProductInfoUnexpectedError(ex), ex) { } }
    public class VersionCheckProductNotFoundException : Exception { public VersionCheckProductNotFoundException() : base(Messages.Error_VersionCheckProductNotFound()) { } }
    public class UnknownServerException : Exception { public UnknownServerException(int errorCode, String errorMessage) : base(String.Format("The server answered with error {0}: {1}", errorCode, errorMessage)) { } }
    public class SageVersionDetectionException : Exception { public SageVersionDetectionException(Exception ex) : base(Messages.Error_SageVersionDetectionException(ex), ex) { } }
}
