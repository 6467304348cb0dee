/*
 * Common identity and metadata for data objects: a read-only GUID and Id, plus a writable
 * SerializableGUID string.
 */
namespace Lorvara.Core.Interfaces
{
    using System;

    public interface ILorvaraDataObject
    {
        LorvaraGUID GUID { get; }
        string SerializableGUID { get; set; }
        string Name { get; set; }
        string Description { get; set; }
        long Id { get; }
        DateTime LastModified { get; set; }
    }
}
