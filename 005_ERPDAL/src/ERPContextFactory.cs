/*
 * Declares ERPContextFactory, a class with no members or behaviour.
 */
using Microsoft.EntityFrameworkCore;
using Microsoft.Extensions.Configuration;

namespace ERP.DAL
{
    public class ERPContextFactory
    {
    }
}
