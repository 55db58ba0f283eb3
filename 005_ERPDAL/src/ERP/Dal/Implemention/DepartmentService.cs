/*
 * Reads, soft-deletes and saves departments, mapping each DepartmentMaster row to a Department
 * model whose name comes from the Department column. Each method opens and disposes its own
 * ERPEntities context, so calls share no state and need no order. Exceptions are caught and
 * reported through the returned Result's IsSuccess, Message and Exception rather than thrown.
 * Deleting and saving keep the same rules: only active rows count as live, a department still used
 * by an active employee cannot be deactivated, and no two active departments may share a name.
 */
using ERP.Dal.Interface;
using ERP.Model;
using System;
using System.Linq;
namespace ERP.Dal.Implemention
{
    /// <summary>
    /// department service
    /// </summary>
    public class DepartmentService : IDepartmentService
    {
        /// <summary>
        /// Gets the list of department
        /// </summary>
        /// <returns>List of department</returns>
        public Result<System.Collections.Generic.List<Department>> GetDepartmentList()
        {
            Result<System.Collections.Generic.List<Department>> result = new Result<System.Collections.Generic.List<Department>>();

            IQueryable<Department> list;
            try
            {
                // IsSuccess starts false so that any path that throws before the end reports
                // failure.
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // Only IsActive rows are listed, so a department deactivated by
                    // DeleteDepartmentById drops out here while its row stays in the table. The
                    // query is deferred and reads nothing until ToList runs.
                    list = db.DepartmentMasters.Where(d => d.IsActive == true).Select(d => new Department { DepartmentID = d.DepartmentID, DepartmentName = d.Department });
                    // ToList has to run inside the using block because the deferred query needs
                    // the context, which is disposed at the block's end.
                    result.Data = list.ToList();
                }
                // This is reached only when both the query and the context disposal finished
                // without an exception.
                result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                // Unlike the other methods here, the list path returns the raw exception text
                // rather than GlobalMsg.ExceptionErrMsg.
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Deletes the department by identifier.
        /// </summary>
        /// <param name="p_DepartmentId">The p_ department identifier.</param>
        /// <returns>True if the department deleted else false</returns>
        public Result<bool> DeleteDepartmentById(Guid p_DepartmentId, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            int count;
            DepartmentMaster departmentMaster;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // Only active employees count as references. A department whose employees are
                    // all inactive can still be removed, while a single active employee (count 1)
                    // sends the call to the ReferenceExistMsg branch.
                    count = db.EmployeeMasters.Where(e => e.DepartmentId == p_DepartmentId && e.IsActive == true).Count();
                    if (count <= 0)
                    {
                        // The lookup ignores IsActive, so an already deactivated department is
                        // found again and gets its modified fields refreshed, with another
                        // success.
                        departmentMaster = db.DepartmentMasters.Where(d => d.DepartmentID == p_DepartmentId).FirstOrDefault();
                        if (departmentMaster != null)
                        {
                            // This is a soft delete: the row stays, and only the flag, timestamp
                            // and acting user change. The flag is what GetDepartmentList filters
                            // on.
                            departmentMaster.IsActive = false;
                            departmentMaster.ModifiedDate = DateTime.Now;
                            departmentMaster.ModifiedBy = p_UserId;
                            db.SaveChanges();
                            result.IsSuccess = true;
                        }
                        else
                        {
                            // IsSuccess is still false here, so the caller sees failure together
                            // with this message.
                            result.Message = Common.GlobalMsg.NoRecordFoundMsg;
                        }
                    }
                    else
                    {
                        result.Message = Common.GlobalMsg.ReferenceExistMsg;
                    }
                }
                if (result.IsSuccess)
                {
                    // Data is set to true only for a completed soft delete, and every failure path
                    // leaves it as the new Result had it.
                    result.Data = true;
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                // The caller gets a fixed message, while the exception itself stays available in
                // Exception.
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Gets the department by id.
        /// </summary>
        /// <param name="p_DepartmentId">The p_ department identifier.</param>
        /// <returns>Department data</returns>
        public Result<Department> GetDepartmentById(Guid p_DepartmentId)
        {
            Result<Department> result = new Result<Department>();
            IQueryable<Department> department;
            Department selectedDepartment;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // There is no IsActive filter, so a deactivated department is still returned
                    // by its ID.
                    department = db.DepartmentMasters.Where(d => d.DepartmentID == p_DepartmentId).Select(d => new Department { DepartmentID = d.DepartmentID, DepartmentName = d.Department });
                    // FirstOrDefault runs the query. When no row matches it yields null, and the
                    // method then reports NoRecordFoundMsg with IsSuccess false.
                    selectedDepartment = department.FirstOrDefault();
                    if (selectedDepartment != null)
                    {
                        result.IsSuccess = true;
                        result.Data = selectedDepartment;
                    }
                    else
                    {
                        result.Message = Common.GlobalMsg.NoRecordFoundMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Saves the department.
        /// </summary>
        /// <param name="p_Department">The p_ department.</param>
        /// <returns>True if data has been saved</returns>
        public Result<bool> SaveDepartment(Department p_Department, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            DepartmentMaster isExists;
            DepartmentMaster departmentMaster;
            try
            {
                result.IsSuccess = false;
                using (var db = new ERPEntities())
                {
                    // This duplicate-name check covers active rows only and skips the record being
                    // saved. Renaming a department to its own current name passes because its own
                    // ID is excluded. Saving "Sales" while another active row is already named
                    // "Sales" fails with AlreadyExistMsg. An inactive row with that name does not
                    // block the save.
                    isExists = db.DepartmentMasters.Where(d => d.DepartmentID != p_Department.DepartmentID && d.Department == p_Department.DepartmentName && d.IsActive == true).FirstOrDefault();
                    if (isExists == null)
                    {
                        departmentMaster = new DepartmentMaster();
                        // An ID equal to Guid.Empty selects the insert path, and any other ID is
                        // treated as an update of the existing row.
                        if (p_Department.DepartmentID == Guid.Empty)
                        {
                            departmentMaster.DepartmentID = Guid.NewGuid();
                            departmentMaster.IsActive = true;
                            departmentMaster.CreatedDate = DateTime.Now;
                            departmentMaster.CreatedBy = p_UserId;
                            // An inserted row gets both CreatedDate and ModifiedDate at once,
                            // while ModifiedBy is left unset until a later update.
                            departmentMaster.ModifiedDate = DateTime.Now;
                        }
                        else
                        {
                            // The update path swaps in the row loaded from the context, so the
                            // changes below are tracked and saved without an Add.
                            departmentMaster = db.DepartmentMasters.Where(d => d.DepartmentID == p_Department.DepartmentID).FirstOrDefault();
                            departmentMaster.ModifiedDate = DateTime.Now;
                            departmentMaster.ModifiedBy = p_UserId;
                        }
                        departmentMaster.Department = p_Department.DepartmentName;
                        if (p_Department.DepartmentID == Guid.Empty)
                        {
                            // Only the insert path needs Add, because on update the row came from
                            // the context and is already tracked.
                            db.DepartmentMasters.Add(departmentMaster);
                        }
                        db.SaveChanges();
                        result.IsSuccess = true;
                        // Id returns the key as a string, so a caller that inserted a new
                        // department learns its generated GUID here.
                        result.Id = Convert.ToString(departmentMaster.DepartmentID);
                        result.Data = true;
                    }
                    else
                    {
                        result.IsSuccess = false; 
                        result.Data = false;
                        result.Message = Common.GlobalMsg.AlreadyExistMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = Common.GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }
    }

}
