/*
 * Immutable identification of a connected meter: a project-number string, a sub-model letter and a
 * user count, set once through the constructor and read through properties.
 */
namespace TeldaLor.BLE_PcLink.Meter.Record
{
    public class MeterInfo
    {
        private string projectNo;
        private string subModel;
        private int userNumber;

        public MeterInfo(string projectNo, string subModel, int userNumber)
        {
            this.projectNo = projectNo;
            this.subModel = subModel;
            this.userNumber = userNumber;
        }

        public string ProjectNo
        {
            // The meter classes choose device-specific behaviour by exact string comparison on
            // this value, so its formatting matters.
            get { return projectNo; }
        }

        public string SubModel
        {
            get { return subModel; }
        }

        /// <summary>
        /// 1 means single user,2 means two users, 4 means four useres
        /// </summary>
        public int UserNumber
        {   get { return userNumber; }
        }

        public override string ToString()
        {
            return "ProjectNo:" + ProjectNo + ",SubModel:" + SubModel + ",UserNumber( 0 or 1 means single user ,2 means 2 users,4 means 4 users):" + UserNumber;
        }
    }
}
