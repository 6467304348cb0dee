using System;

namespace Lorvara.Core.Utility
{
    public static class LorvaraObjectRegistry
    {                
        /// <summary>
        /// Creates a new GUID, so that IDs are unique for all objects in the data tree.
        /// </summary>
        /// <returns></returns>
        public static LorvaraGUID NewGuid()
        {
            // IDs come from Guid.NewGuid. Nothing is recorded here, so the registry holds no
            // state.
            LorvaraGUID ret = new LorvaraGUID();
            ret.SetGUID(Guid.NewGuid().ToString());
            return ret;
        }       
    }
}
