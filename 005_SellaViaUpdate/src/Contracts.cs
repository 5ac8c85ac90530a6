/*
 * Defines the data passed into an update search, which is the program's name and its version parts
 * as strings, and the result it reports: status, version and download link.
 */
namespace SellaVia.Update.Contracts
{
    public interface IProgramData
    {
        string Name { get; set; }
        string MajorRelease { get; set; }
        string MinorRelease { get; set; }
        string Revision { get; set; }
        string Build { get; set; }
    }

    public interface IUpdateResult
    {
        string UpdateLink { get; set; }
        UpdateState Status { get; set; }
        string Version { get; set; }
    }

    public enum UpdateState
    {
        Searching,
        ErrorOccurred,
        Cancelled,
        UpdateFound,
        NoUpdateFound
    }
}
