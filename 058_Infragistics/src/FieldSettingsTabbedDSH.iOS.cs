namespace Infragistics
{
}
