/*
 * Links a job to one client id and carries its own row id.
 */
namespace Caliber.TaskAgent.Models
{
    public class JobClient
    {
        public int JobClientId { get; set; }
        public int ClientId { get; set; }
    }
}
