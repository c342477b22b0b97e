CREATE DATABASE [{CompanyName}] ON (NAME = N'{CompanyName}', FILENAME = N'{SQLDataPath}{CompanyName}.mdf')
