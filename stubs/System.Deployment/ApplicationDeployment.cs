// Stand-in for ClickOnce's System.Deployment.Application (Mono's System.Deployment is empty): the called
// members only. A program started here is never network deployed, so CurrentDeployment fails as it does
// for a program that ClickOnce did not install.
using System;

namespace System.Deployment.Application
{
    public class InvalidDeploymentException : SystemException
    {
        public InvalidDeploymentException(string message) : base(message)
        {
        }
    }

    public class UpdateCheckInfo
    {
        public bool UpdateAvailable { get; internal set; }
    }

    public sealed class ApplicationDeployment
    {
        private ApplicationDeployment()
        {
        }

        public static bool IsNetworkDeployed => false;

        public static ApplicationDeployment CurrentDeployment => throw new InvalidDeploymentException("Application identity is not set.");

        public Uri UpdateLocation { get; private set; }
        public Version CurrentVersion { get; private set; }
        public bool IsFirstRun { get; private set; }
        public string DataDirectory { get; private set; }
        public UpdateCheckInfo CheckForDetailedUpdate() => new UpdateCheckInfo();
        public bool Update() => false;
    }
}
