/*
 * Holds a 56-byte native product information block whose assignment copies one instance into
 * another through Module1.AssignProductInfo.
 */
using System.Runtime.InteropServices;
 
namespace ccAccess.CAccess
{
    [StructLayout(LayoutKind.Sequential, Size = 56)]
    internal unsafe struct ProductInfo
    {
        public static unsafe void AssignRelational_ProductInfo_ProductInfo_Wrapper(ProductInfo* left, ProductInfo* right) 
        { 
            Module1.AssignProductInfo(left, right);
        } 
    } 
}
