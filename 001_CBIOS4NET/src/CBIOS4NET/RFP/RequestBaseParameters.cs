/*
 * Plain holder for base request values: a user id, a project id and a user parameter, each a
 * nullable uint that stays null until assigned, plus a RequestEncryptionMask. The setters store
 * values without checks.
 */
namespace CBIOS4NET.RFP
{
    public class RequestBaseParameters:IRequestBaseParameters
    {
        private uint? _userId;
        private uint? _userParameter;
        private uint? _projectId;
        private RequestEncryptionMask _mask;

        public virtual uint? UserId
        {
            get 
            {
                return _userId;
            }
            set
            {
                _userId = value;
            }
        }

        public virtual uint? ProjectId
        {
            get 
            {
                return _projectId;
            }
            set
            {
                _projectId = value;
            }
        }

        public virtual uint? UserParameter
        {
            get 
            {
                return _userParameter;
            }
            set
            {
                _userParameter = value;
            }
        }

        /// <summary>
        /// Holds the mask as assigned; the class itself never reads it.
        /// </summary>
        public virtual RequestEncryptionMask NotEncryptedMask
        {
            get 
            {
                return _mask;
            }
            set
            {
                _mask = value;
            }
        }
    }
}
