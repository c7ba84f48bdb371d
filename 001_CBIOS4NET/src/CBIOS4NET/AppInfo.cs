/*
 * Read-only carrier for an application id and three RAM values. The fields are protected so that a
 * subclass such as Partition can fill them on connect and zero them on disconnect. The virtual
 * getters only return the stored values.
 */
using System.Windows.Forms;

namespace CBIOS4NET
{
    public class AppInfo
    {
        protected ushort _appId;
        protected ushort _ram1;
        protected ushort _ram2;
        protected ushort _ram3;
        public AppInfo(ushort appId, ushort ram1, ushort ram2, ushort ram3)
        {
            _appId = appId;
            _ram1 = ram1;
            _ram2 = ram2;
            _ram3 = ram3;
        }

        public virtual ushort AppId
        {
            get
            {
                return _appId;
            }
        }
        public virtual ushort RAM1
        {
            get
            {
                return _ram1;
            }
        }
        public virtual ushort RAM2
        {
            get
            {
                return _ram2;
            }
        }
        public virtual ushort RAM3
        {
            get
            {
                return _ram3;
            }
        }
    }
}
